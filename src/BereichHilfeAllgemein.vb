''' <summary>
''' A help panel built on Basiselement: the first call to Initialisieren runs Init and attaches
''' click handlers to labels that open bundled help videos, PDF documents and prepared e-mails, and
''' every later call only runs DatenLaden. DatenLaden and DatenSpeichern hold no data of their own
''' and both just set DatenGeaendert back to False. Initialization errors are logged, while saving
''' errors are shown to the user in a dialog.
''' </summary>
Public Class BereichHilfeAllgemein
    Inherits Basiselement

    Public Property DatenGeaendert As Boolean = False
    ''' <summary>
    ''' Set only after both Init and AddHandlers return without an exception, so a failure in either
    ''' leaves it False and the next Initialisieren call runs the whole setup again.
    ''' </summary>
    Private Property IstInitialisiert As Boolean = False

#Region "Initialisierung"
    Public Sub Initialisieren()
        NLogger.Log.Trace("")
        Try
            ' The guard keeps AddHandlers to one run, since each extra run would attach another
            ' lambda and one click would then open its target several times.
            If IstInitialisiert = False Then
                Init()
                AddHandlers()
                IstInitialisiert = True
            Else
                DatenLaden()
            End If
        Catch ex As Exception
            ' The exception is logged and not rethrown, so the caller cannot tell that
            ' initialization failed.
            NLogger.Log.Error(ex)
        End Try
    End Sub

    Private Sub AddHandlers()
        NLogger.Log.Trace("")

        ' Video paths, like the PDF links below, are built from the application directory.
        ' Process.Start hands each
        ' target to the shell's default handler.
        AddHandler LblBedienungVideoIntroLink.Click, Sub()
                                                         Process.Start(My.Application.Info.DirectoryPath & "\Video\Intro\GEDOKU_Video.html")
                                                     End Sub

        AddHandler LblBedienungVideoUnternehmenLink.Click, Sub()
                                                               Process.Start(My.Application.Info.DirectoryPath & "\Video\Unternehmen\GEDOKU_Video.html")
                                                           End Sub

        AddHandler LblBedienungVideoOrganisationsstrukturLink.Click, Sub()
                                                                         Process.Start(My.Application.Info.DirectoryPath & "\Video\Organisationsstruktur\GEDOKU_Video.html")
                                                                     End Sub

        AddHandler LblBedienungVideoBeurteilungenLink.Click, Sub()
                                                                 Process.Start(My.Application.Info.DirectoryPath & "\Video\Beurteilungen\GEDOKU_Video.html")
                                                             End Sub
        AddHandler LblBedienungVideoDruckenLink.Click, Sub()
                                                           Process.Start(My.Application.Info.DirectoryPath & "\Video\Drucken\GEDOKU_Video.html")
                                                       End Sub

        AddHandler LblBedienungVideoImportExportLink.Click, Sub()
                                                                Process.Start(My.Application.Info.DirectoryPath & "\Video\ImportExport\GEDOKU_Video.html")
                                                            End Sub

        AddHandler LblBedienungHandbuchLink.Click, Sub()
                                                       Process.Start(My.Application.Info.DirectoryPath & "\Handbuch.pdf")
                                                   End Sub

        AddHandler LblBedienungSoGehtsLink.Click, Sub()
                                                      Process.Start(My.Application.Info.DirectoryPath & "\Gefährdungsbeurteilung_So_gehts.pdf")
                                                  End Sub

        AddHandler LblInhalte1B.Click, Sub()
                                           ' The label's visible text becomes the recipient
                                           ' address and the subject is appended as a mailto
                                           ' query, so editing that label's text changes where the
                                           ' mail goes.
                                           System.Diagnostics.Process.Start("mailto:" & LblInhalte1B.Text & "?subject=GEDOKU: Fragen zu Inhalten")
                                       End Sub

        AddHandler LblTechnik1B.Click, Sub()
                                           System.Diagnostics.Process.Start("mailto:" & LblTechnik1B.Text & "?subject=GEDOKU: Technische Fragen")
                                       End Sub

    End Sub
#End Region

    ''' <summary>
    ''' The only place in this class that writes the change flag.
    ''' </summary>
    Private Sub DatenAendern(aendern As Boolean)
        DatenGeaendert = aendern
    End Sub

#Region "Daten Laden"

    Public Sub DatenLaden()
        NLogger.Log.Trace("")

        ' Nothing is read; the only effect is marking the panel as unchanged.
        DatenAendern(False)
    End Sub
#End Region

#Region "Daten Speichern"
    Public Sub DatenSpeichern()
        NLogger.Log.Trace("")
        Try

            ' Nothing is written here, so the Catch can only report an error from the flag reset.
            DatenAendern(False)
        Catch ex As Exception
            AuswahlDialog.SingleUse("Fehler beim Speichern der Einstellungen: " & vbNewLine & ex.Message, MsgBoxStyle.Critical, "Fehler")
        End Try
    End Sub

#End Region

End Class
