Partial Public Class BeurteilungszeileErfassen_RTF
    Inherits BasisForm


    ''' <summary>
    ''' Moves focus to the field named by elementAusgewaehlt. The name can be a column name, a
    ''' control name or a fixed alias; unknown names are only logged.
    ''' </summary>
    Private Sub ElementAuswaehlen(elementAusgewaehlt As String)
        Log.Trace("")
        Try

            Dim ea As String = ""

            ' Prefix match, ignoring case, so any name that starts with a column name maps to that
            ' field. Input that matches no column is passed on unchanged to the Select Case below.
            If elementAusgewaehlt.ToUpper.StartsWith(BeurteilungInhalte.Cols.col01_Arbeitsbereich.ToString.ToUpper) = True Then
                ea = "Arbeitsbereich"
            ElseIf elementAusgewaehlt.ToUpper.StartsWith(BeurteilungInhalte.Cols.col02_Arbeitsumgebung.ToString.ToUpper) = True Then
                ea = "Arbeitsumgebung"
            ElseIf elementAusgewaehlt.ToUpper.StartsWith(BeurteilungInhalte.Cols.col03_Teilbereich.ToString.ToUpper) = True Then
                ea = "Teilbereich"
            ElseIf elementAusgewaehlt.ToUpper.StartsWith(BeurteilungInhalte.Cols.col04_Gefaehrdung.ToString.ToUpper) = True Then
                ea = "Gefaehrdung"
            ElseIf elementAusgewaehlt.ToUpper.StartsWith(BeurteilungInhalte.Cols.col05_Anhaenge.ToString.ToUpper) = True Then
                ea = "Anhaenge"
            ElseIf elementAusgewaehlt.ToUpper.StartsWith(BeurteilungInhalte.Cols.col06_Risiko.ToString.ToUpper) = True Then
                ea = "Risiko"
            ElseIf elementAusgewaehlt.ToUpper.StartsWith(BeurteilungInhalte.Cols.col07_Massnahme.ToString.ToUpper) = True Then
                ea = "Massnahme"
            ElseIf elementAusgewaehlt.ToUpper.StartsWith(BeurteilungInhalte.Cols.col08_MassnahmeWerWannWie.ToString.ToUpper) = True Then
                ea = "MassnahmeWer"
            ElseIf elementAusgewaehlt.ToUpper.StartsWith(BeurteilungInhalte.Cols.col09_WirksamkeitWerWannWie.ToString.ToUpper) = True Then
                ea = "WirksamkeitWer"
            ElseIf elementAusgewaehlt.ToUpper.StartsWith(BeurteilungInhalte.Cols.col10_Kommentar.ToString.ToUpper) = True Then
                ea = "Kommentar"
            Else
                ea = elementAusgewaehlt
            End If

            ' Both sides are upper-cased, so control names and aliases match regardless of case.
            Select Case ea.ToUpper
                Case "Arbeitsbereich".ToUpper, TxtArbeitsbereich.Name.ToUpper, "AUSWAHL", "ZEILENAKTION"
                    ' The caret goes to the end of the text before focusing, so typing continues
                    ' after the existing text.
                    TxtArbeitsbereich.Select(TxtArbeitsbereich.Text.Length, 0)
                    TxtArbeitsbereich.Select()
                Case "Arbeitsumgebung".ToUpper, "Arbeitsbedingungen".ToUpper, TxtArbeitsumgebung.Name.ToUpper
                    TxtArbeitsumgebung.Select(TxtArbeitsumgebung.Text.Length, 0)
                    TxtArbeitsumgebung.Select()

                Case "Teilbereich".ToUpper, TxtTeilbereich.Name.ToUpper
                    TxtTeilbereich.Select(TxtTeilbereich.Text.Length, 0)
                    TxtTeilbereich.Select()


                Case "Gefaehrdung".ToUpper, RtfGefaehrdung.Name.ToUpper
                    ' For rich text fields the caret goes to the end and is scrolled into view,
                    ' then the wrapper gets focus. Control_Enter is called directly so the toolbar
                    ' and KI buttons switch to this field.
                    RtfGefaehrdung.RTB.Select(RtfGefaehrdung.RTB.Text.Length, 0)
                    RtfGefaehrdung.RTB.Select()
                    RtfGefaehrdung.RTB.ScrollToCaret()
                    RtfGefaehrdung.Select()
                    Control_Enter(RtfGefaehrdung, Nothing)

                Case "Massnahme".ToUpper, RtfSchutzmassnahmen.Name.ToUpper
                    RtfSchutzmassnahmen.RTB.Select(RtfSchutzmassnahmen.RTB.Text.Length, 0)
                    RtfSchutzmassnahmen.RTB.Select()
                    RtfSchutzmassnahmen.RTB.ScrollToCaret()
                    RtfSchutzmassnahmen.Select()
                    Control_Enter(RtfSchutzmassnahmen, Nothing)

                Case "Infotexte".ToUpper, RtfInfotexte.Name.ToUpper
                    RtfInfotexte.RTB.Select(RtfInfotexte.RTB.Text.Length, 0)
                    RtfInfotexte.RTB.Select()
                    RtfInfotexte.RTB.ScrollToCaret()
                    RtfInfotexte.Select()
                    Control_Enter(RtfInfotexte, Nothing)

                Case "Kommentar".ToUpper, TxtKommentar.Name.ToUpper
                    TxtKommentar.Select(TxtKommentar.Text.Length, 0)
                    TxtKommentar.Select()

                Case "Anhaenge".ToUpper, "BeurteilungAnhaenge".ToUpper
                    GrpBilder.Select()

                Case "Risiko".ToUpper, "BeurteilungRisiko".ToUpper
                    RisikoFestlegen1.Select()

                ' Both risk aliases focus the same RisikoFestlegen1 control as plain "Risiko".
                Case "WirksamkeitRisiko".ToUpper, "BeurteilungRisikoNachMassnahme".ToUpper
                    RisikoFestlegen1.Select()

                Case "MassnahmeWer".ToUpper, "MassnahmeWann".ToUpper, "MassnahmeWie".ToUpper, "MassnahmeWerWannWie".ToUpper
                    GrpMa.Select()


                Case "WirksamkeitWer".ToUpper, "WirksamkeitWann".ToUpper, "WirksamkeitWie".ToUpper, "WirksamkeitWerWannWie".ToUpper
                    GrpWi.Select()


                ' An unknown name leaves the focus where it was.
                Case Else
                    Log.Warn("Element '" & elementAusgewaehlt & "' unbekannt")

            End Select


        Catch ex As Exception
            Log.Error(ex)
        End Try
    End Sub
End Class
