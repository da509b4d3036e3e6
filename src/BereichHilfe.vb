''' <summary>
''' Bereich Hilfe: Hilfe und Support, dazu die Entwicklerroutinen (nur mit JV_DEBUG_DEV).
''' </summary>
Public Class BereichHilfe
    Inherits Basiselement

    ''' <summary>
    ''' Remembered so FarbschemaAnwenden can restore the highlight after a colour scheme change.
    ''' </summary>
    Dim AktivesMenueelement As ToolStripMenuItem = Nothing

    Private Property IstInitialisiert As Boolean = False

    Public ReadOnly Property DatenGeaendert As Boolean
        Get
            Return BereichHilfeAllgemein1.DatenGeaendert Or BereichHilfeDebug1.DatenGeaendert
        End Get
    End Property

    ''' <summary>
    ''' Handlers and the info panel state are set up once. The sub-areas and the visibility of the
    ''' debug menu are refreshed on every call, and the help area always reopens on the general
    ''' help.
    ''' </summary>
    Public Sub Initialisieren()
        NLogger.Log.Trace("")
        Try
            If Not IstInitialisiert Then
                Init()
                AddHandler MiHilfeAllgemein.Click, AddressOf UnterbereichAnzeigen
                AddHandler MiHilfeDebug.Click, AddressOf UnterbereichAnzeigen
                AddHandler PnlInfo.VisibleChanged, Sub() ConfigurationManager.InfoAnzeigenHilfe = PnlInfo.Collapsed
                PnlInfo.Collapsed = ConfigurationManager.InfoAnzeigenHilfe
                IstInitialisiert = True
            End If
            BereichHilfeAllgemein1.Initialisieren()
            BereichHilfeDebug1.Initialisieren()
            ' Re-evaluated on each call, so the debug menu follows the current value of
            ' Globales.JV_DEBUG_DEV.
            MiHilfeDebug.Visible = Globales.JV_DEBUG_DEV
            UnterbereichAnzeigen(MiHilfeAllgemein)
        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Reports success regardless of the sub-areas' results.
    ''' </summary>
    Public Function DatenLaden() As ReturnValue
        NLogger.Log.Trace("")
        BereichHilfeAllgemein1.DatenLaden()
        BereichHilfeDebug1.DatenLaden()
        Return New ReturnValue(True, "")
    End Function

    ''' <summary>
    ''' Both sub-areas are saved unconditionally, and their results are discarded.
    ''' </summary>
    Public Function DatenSpeichern() As ReturnValue
        NLogger.Log.Trace("")
        BereichHilfeAllgemein1.DatenSpeichern()
        BereichHilfeDebug1.DatenSpeichern()
        Return New ReturnValue(True, "")
    End Function

    Public Sub UnterbereichAnzeigen(sender As Object, e As System.EventArgs)
        NLogger.Log.Trace("")
        UnterbereichAnzeigen(CType(sender, ToolStripMenuItem))
    End Sub

    Public Sub UnterbereichAnzeigen(menuItem As ToolStripMenuItem)
        NLogger.Log.Trace("")
        BereichHilfeAllgemein1.Visible = menuItem Is MiHilfeAllgemein
        BereichHilfeDebug1.Visible = menuItem Is MiHilfeDebug
        ' Both sub-areas share the general help info text.
        RtfInfo.Rtf = Infotexte.BereichHilfeAllgemein
        HighlightMenuItem(menuItem)
    End Sub

    Private Sub HighlightMenuItem(menuItem As ToolStripMenuItem)
        UntermenueHervorheben(MsMenueHilfe, menuItem)
        AktivesMenueelement = menuItem
    End Sub

    Protected Overrides Sub FarbschemaAnwenden()
        MyBase.FarbschemaAnwenden()
        UntermenueHervorheben(MsMenueHilfe, AktivesMenueelement)
    End Sub

End Class
