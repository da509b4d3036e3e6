''' <summary>
''' Shows a compact summary of an assessment's attachments: an icon and a count label for images,
''' and another pair for documents. Each pair is hidden when its count is zero, and tooltips list
''' shortened file names. Counts and file lists are separate inputs. Setting AnzahlBilder or
''' AnzahlDokumente refreshes both count displays through AnhaengeAnzeigen, while setting Bilder or
''' Dokumente only rebuilds the matching tooltip, so callers must keep counts and lists in step
''' themselves. Clicks and double-clicks on any child control are re-raised as this control's own
''' events.
''' </summary>
Public Class BeurteilungAnhaenge
    Inherits Basiselement

#Region "Eigenschaften"

    Dim _AnzahlBilder As Integer = 0
    Dim _AnzahlDokumente As Integer = 0
    Dim _Bilder As New List(Of GefaehrdungsBild)
    Dim _Dokumente As New List(Of GefaehrdungsDokument)

#End Region

#Region "Getter/Setter"

    ''' <summary>
    ''' Child controls take the same background so the composite looks like one surface, and the
    ''' Nothing checks let the setter run before InitializeComponent has created them.
    ''' </summary>
    Overrides Property BackColor As Color
        Get
            Return MyBase.BackColor
        End Get
        Set
            MyBase.BackColor = Value
            If Not IsNothing(PnlBasis) Then
                PnlBasis.BackColor = Value
            End If
            If Not IsNothing(LblBilder) Then
                LblBilder.BackColor = Value
            End If
            If Not IsNothing(LblDokumente) Then
                LblDokumente.BackColor = Value
            End If
            If Not IsNothing(PicBilder) Then
                PicBilder.BackColor = Value
            End If
            If Not IsNothing(PicDokumente) Then
                PicDokumente.BackColor = Value
            End If
        End Set
    End Property


    ''' <summary>
    ''' Hidden from designer serialization so runtime data is not written into the form's designer
    ''' code; each assignment redraws both counts, even when the value is unchanged.
    ''' </summary>
    <ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public Property AnzahlBilder As Integer
        Get
            Return _AnzahlBilder
        End Get
        Set(value As Integer)
            _AnzahlBilder = value
            AnhaengeAnzeigen()
        End Set
    End Property

    <ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public Property AnzahlDokumente As Integer
        Get
            Return _AnzahlDokumente
        End Get
        Set(value As Integer)
            _AnzahlDokumente = value
            AnhaengeAnzeigen()
        End Set
    End Property

    ''' <summary>
    ''' The list reference is stored as given, so later changes to that list do not reach the
    ''' tooltip until the property is set again; Nothing is accepted and yields an empty tooltip.
    ''' </summary>
    <ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public Property Bilder As List(Of GefaehrdungsBild)
        Get
            Return _Bilder
        End Get
        Set(value As List(Of GefaehrdungsBild))
            _Bilder = value
            TooltipBilderAnzeigen()
        End Set
    End Property

    <ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public Property Dokumente As List(Of GefaehrdungsDokument)
        Get
            Return _Dokumente
        End Get
        Set(value As List(Of GefaehrdungsDokument))
            _Dokumente = value
            TooltipDokumenteAnzeigen()
        End Set
    End Property


#End Region

#Region "Konstruktor"

    ''' <summary>
    ''' AddHandlers must follow InitializeComponent, because the child controls it wires up are
    ''' created there.
    ''' </summary>
    Public Sub New()
        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        AddHandlers()
    End Sub

#End Region

#Region "EventHandler"

    ''' <summary>
    ''' Forwards each child's Click and DoubleClick to this control's own OnClick and OnDoubleClick,
    ''' so a parent subscribed to this control receives clicks anywhere on its surface, with this
    ''' control as sender.
    ''' </summary>
    Private Sub AddHandlers()
        AddHandler PnlBasis.Click, Sub(sender, e) OnClick(e)
        AddHandler LblBilder.Click, Sub(sender, e) OnClick(e)
        AddHandler LblDokumente.Click, Sub(sender, e) OnClick(e)
        AddHandler PicBilder.Click, Sub(sender, e) OnClick(e)
        AddHandler PicDokumente.Click, Sub(sender, e) OnClick(e)

        AddHandler PnlBasis.DoubleClick, Sub(sender, e) OnDoubleClick(e)
        AddHandler LblBilder.DoubleClick, Sub(sender, e) OnDoubleClick(e)
        AddHandler LblDokumente.DoubleClick, Sub(sender, e) OnDoubleClick(e)
        AddHandler PicBilder.DoubleClick, Sub(sender, e) OnDoubleClick(e)
        AddHandler PicDokumente.DoubleClick, Sub(sender, e) OnDoubleClick(e)
    End Sub

#End Region

#Region "Methoden"

    Private Sub AnhaengeAnzeigen()
        NLogger.Log.Trace("")
        Try
            ' The Integer is converted to text implicitly, and only a count of exactly 0 hides
            ' label and icon, so any other value, negative included, shows them.
            LblBilder.Text = _AnzahlBilder
            If _AnzahlBilder = 0 Then
                LblBilder.Visible = False
                PicBilder.Visible = False
            Else
                LblBilder.Visible = True
                PicBilder.Visible = True
            End If

            LblDokumente.Text = _AnzahlDokumente
            If _AnzahlDokumente = 0 Then
                LblDokumente.Visible = False
                PicDokumente.Visible = False
            Else
                LblDokumente.Visible = True
                PicDokumente.Visible = True
            End If

        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Builds one line per image, keeping name plus extension to about 20 characters. For example,
    ''' with an extension of length 4 the name may have 16 characters, so a 25-character name
    ''' becomes its first 12 characters, then "... " and the extension. An extension longer than 16
    ''' characters makes the Substring length negative; the exception is logged and the tooltip
    ''' keeps only the lines built before it.
    ''' </summary>
    Private Sub TooltipBilderAnzeigen()
        Dim tooltip As String = ""
        Try
            ' In the designer no lines are built, and SetToolTip below still runs with the empty
            ' text, clearing any earlier tooltip.
            If Not DesignMode Then
                If Not IsNothing(_Bilder) Then
                    For Each bild As GefaehrdungsBild In _Bilder
                        If bild.PathInf.FileNameWithoutExtension.Length > 20 - bild.PathInf.FileExtension.Length Then

                            tooltip = tooltip & bild.PathInf.FileNameWithoutExtension.Substring(0, (20 - bild.PathInf.FileExtension.Length) - 4) & "... " & bild.PathInf.FileExtension & vbNewLine
                        Else
                            tooltip = tooltip & bild.PathInf.FileNameWithoutExtension.Substring(0, bild.PathInf.FileNameWithoutExtension.Length) & bild.PathInf.FileExtension & vbNewLine
                        End If
                    Next
                End If
            End If

        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try

        ToolTip1.SetToolTip(PicBilder, tooltip)
    End Sub

    ''' <summary>
    ''' Same shortening rule as TooltipBilderAnzeigen, applied to the document list and the document
    ''' icon.
    ''' </summary>
    Private Sub TooltipDokumenteAnzeigen()
        Dim tooltip As String = ""
        Try
            If Not DesignMode Then
                If Not IsNothing(_Dokumente) Then
                    For Each dokument As GefaehrdungsDokument In _Dokumente
                        If dokument.PathInf.FileNameWithoutExtension.Length > 20 - dokument.PathInf.FileExtension.Length Then
                            tooltip = tooltip & dokument.PathInf.FileNameWithoutExtension.Substring(0, (20 - dokument.PathInf.FileExtension.Length) - 4) & "... " & dokument.PathInf.FileExtension & vbNewLine
                        Else
                            tooltip = tooltip & dokument.PathInf.FileNameWithoutExtension.Substring(0, dokument.PathInf.FileNameWithoutExtension.Length) & dokument.PathInf.FileExtension & vbNewLine
                        End If
                    Next

                End If
            End If

        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try

        ToolTip1.SetToolTip(PicDokumente, tooltip)
    End Sub


#End Region

End Class
