''' <summary>
''' Intro area with a button that opens an HTML intro video and a link that opens a help PDF, both
''' from the program folder; a skip button moves on to the initial area. Showing or hiding it
''' updates IntroSichtbar and the Wizard's visibility.
''' </summary>
Public Class BereichStartIntro

    ''' <summary>
    ''' Must run before the buttons and link respond, since handlers are attached only here.
    ''' </summary>
    Public Sub Initialisieren()
        NLogger.Log.Trace("")
        Init()
        LblLinkSoGehts.LinkColor = Farbschema.DGUVBlau
        AddHandlers()
    End Sub

    Private Sub AddHandlers()
        AddHandler BtnFilm.Click, AddressOf FilmStarten
        AddHandler BtnSkip.Click, AddressOf IntroUeberspringen
        AddHandler LblLinkSoGehts.Click,
            Sub()
                Process.Start(My.Application.Info.DirectoryPath &
                    "\Gefährdungsbeurteilung_So_gehts.pdf")
            End Sub
    End Sub

    Private Sub FilmStarten(sender As Object, e As EventArgs)
        ' Path resolved against the program folder, as for the PDF.
        Process.Start(My.Application.Info.DirectoryPath &
            "\Video\Intro\GEDOKU_Video.html")
    End Sub

    Private Sub IntroUeberspringen(sender As Object, e As EventArgs)
        If CkbSkip.Checked Then
            ConfigurationManager.SkipIntro = True
            ' Reloads the general settings page so it shows the SkipIntro value just stored.
            Hauptfenster.BereichExtras1.BereichEinstellungenAllgemein.DatenLaden()
        End If
        Hauptfenster.InitialenBereichAnzeigen(True)
    End Sub

    Private Sub BereichStartIntro_VisibleChanged(sender As Object, e As EventArgs) Handles Me.VisibleChanged
        If Visible Then
            IntroSichtbar = True
            If Wizard IsNot Nothing Then Wizard.Visible = False
        Else
            IntroSichtbar = False
            ' Wizard reappears only if configured to show and the main window has finished
            ' initialising.
            If Wizard IsNot Nothing AndAlso ConfigurationManager.WizardAnzeigen AndAlso HauptfensterIstInitialisiert Then Wizard.Visible = True
        End If
    End Sub

End Class
