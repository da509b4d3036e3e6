''' <summary>
''' A settings panel that loads the general options from ConfigurationManager into combo boxes and
''' check boxes, tracks whether the user has edited them, and writes them back when OK is used.
''' Initialisieren builds the combo box sources, applies the Redaktion restrictions and wires the
''' handlers on the first call only; later calls, Cancel and each time the panel becomes visible
''' just reload the stored values through DatenLaden. Every edit handler calls DatenAendern(True),
''' which enables BtnOK and sets DatenGeaendert, and loading or a successful save resets both. Color
''' scheme, design mode and log level take effect in the running UI as soon as they are picked,
''' before anything is saved.
''' </summary>
Public Class BereichEinstellungenAllgemein
    Inherits Basiselement

    ''' <summary>
    ''' Raised after the bookmark type dialog closes, whatever the user did in it.
    ''' </summary>
    Public Event LesezeichenEinstellungenWurdenGeändert()

    ''' <summary>
    ''' True from the first edit until the next load or successful save; kept in step with
    ''' BtnOK.Enabled by DatenAendern.
    ''' </summary>
    Public Property DatenGeaendert As Boolean = False

    ''' <summary>
    ''' Guards the one-time setup so handlers are not attached twice and the combo data sources are
    ''' not rebuilt.
    ''' </summary>
    Private Property IstInitialisiert As Boolean = False

#Region "Daten laden und Form initialisieren"
    Public Sub Initialisieren()
        Log.Trace("")

        Try
            ' The order matters: the combo data sources must exist before DatenLaden sets
            ' SelectedValue, and AddHandlers comes last so the initial load neither marks the data
            ' as changed nor shows the support-mode notice.
            If Not IstInitialisiert Then
                Init()
                FarbschemasErstellen()
                DesignmodusErstellen()
                LoglevelErstellen()
                DatenLaden()
                AnsichtRedaktionsmodusUmschalten()
                AddHandlers()

                IstInitialisiert = True

            Else
                ' Already set up, so only the stored values are reloaded.
                DatenLaden()
            End If

        Catch ex As Exception
            Log.Error(ex)
        End Try

    End Sub

    ''' <summary>
    ''' OK and Cancel react to MouseClick and to KeyUp with Enter. The parameterless handlers rely
    ''' on Visual Basic relaxed delegate conversion.
    ''' </summary>
    Private Sub AddHandlers()
        Log.Trace("")

        AddHandler BtnOK.MouseClick, AddressOf DefinierterClick
        AddHandler BtnOK.KeyUp, AddressOf DefinierterEnter

        AddHandler BtnCancel.MouseClick, AddressOf DefinierterClickCancel
        AddHandler BtnCancel.KeyUp, AddressOf DefinierterEnterCancel

        AddHandler BtnLesezeichenBearbeiten.Click, AddressOf DefinierterLesezeichenBearbeitenClick

        AddHandler CboDesignmodus.SelectedIndexChanged, AddressOf DefinierterDesignmodusGeaendert
        AddHandler CboFarbschema.SelectedIndexChanged, AddressOf DefinierterFarbschemaGeaendert
        AddHandler CboLoglevel.SelectedIndexChanged, AddressOf DefinierterLoglevelGeaendert

        AddHandler ChkSchnelleinstieg.CheckedChanged, AddressOf DefinierterDatenGeaendert
        ' The two "last opened" check boxes get their own handlers because each one can change the
        ' other.
        AddHandler ChkLetztesUnternehmen.CheckedChanged, AddressOf DefinierterLetztesUnternehmenCheckedChanged
        AddHandler ChkLetzteBeurteilung.CheckedChanged, AddressOf DefinierterLetzteBeurteilungCheckedChanged
        AddHandler ChkWizardVerwenden.CheckedChanged, AddressOf DefinierterDatenGeaendert
        AddHandler ChkSpalteArbeitsbereich.CheckedChanged, AddressOf DefinierterDatenGeaendert
        AddHandler ChkSpalteArbeitsumgebung.CheckedChanged, AddressOf DefinierterDatenGeaendert
        AddHandler ChkSpalteTeilbereich.CheckedChanged, AddressOf DefinierterDatenGeaendert
        AddHandler ChkSpalteGefaehrdung.CheckedChanged, AddressOf DefinierterDatenGeaendert
        AddHandler ChkSpalteAnhaenge.CheckedChanged, AddressOf DefinierterDatenGeaendert
        AddHandler ChkSpalteRisiko.CheckedChanged, AddressOf DefinierterDatenGeaendert
        AddHandler ChkSpalteSchutzmassnahmen.CheckedChanged, AddressOf DefinierterDatenGeaendert
        AddHandler ChkSpalteDurchfuehrung.CheckedChanged, AddressOf DefinierterDatenGeaendert
        AddHandler ChkSpalteWirksamkeit.CheckedChanged, AddressOf DefinierterDatenGeaendert

        ' Reloading on show drops any unsaved edits from the previous visit.
        AddHandler Me.VisibleChanged, AddressOf DefinierterVisibleChanged

    End Sub
#End Region

#Region "Combobox Initialisierung"

    Private Sub FarbschemasErstellen()
        Log.Trace("")

        Try
            Dim fs As New Dictionary(Of String, Farbschemas)

            ' The description text is the dictionary key, so two enum values with the same
            ' description make Add throw; the error is logged and the combo box stays unbound.
            For Each Wert As Farbschemas In [Enum].GetValues(GetType(Farbschemas))
                fs.Add(ToDescription(Wert), Wert)
            Next
            ' Shows the description (Key) and hands back the enum value (Value) through
            ' SelectedValue, which DatenLaden and DatenSpeichern use.
            CboFarbschema.DisplayMember = "Key"
            CboFarbschema.ValueMember = "Value"
            CboFarbschema.DataSource = New BindingSource(fs, Nothing)

        Catch ex As Exception
            Log.Error(ex)
        End Try
    End Sub

    Private Sub DesignmodusErstellen()
        Log.Trace("")

        Try
            Dim DMs As New Dictionary(Of String, Designmodi)

            For Each Wert As Designmodi In [Enum].GetValues(GetType(Designmodi))
                DMs.Add(ToDescription(Wert), Wert)
            Next
            CboDesignmodus.DisplayMember = "Key"
            CboDesignmodus.ValueMember = "Value"
            CboDesignmodus.DataSource = New BindingSource(DMs, Nothing)

        Catch ex As Exception
            Log.Error(ex)
        End Try
    End Sub

    Private Sub LoglevelErstellen()
        Log.Trace("")

        Try
            Dim LLs As New Dictionary(Of String, Loglevel)

            For Each Wert As Loglevel In [Enum].GetValues(GetType(Loglevel))
                LLs.Add(ToDescription(Wert), Wert)
            Next
            CboLoglevel.DisplayMember = "Key"
            CboLoglevel.ValueMember = "Value"
            CboLoglevel.DataSource = New BindingSource(LLs, Nothing)
            ' Starts on the first entry; DatenLaden replaces it with the stored level.
            CboLoglevel.SelectedIndex = 0

        Catch ex As Exception
            Log.Error(ex)
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' The single place that keeps BtnOK.Enabled and DatenGeaendert equal.
    ''' </summary>
    Private Sub DatenAendern(aendern As Boolean)
        If aendern = True Then
            BtnOK.Enabled = True
        Else
            BtnOK.Enabled = False
        End If
        DatenGeaendert = aendern
    End Sub

    Private Sub AnsichtRedaktionsmodusUmschalten()
        Log.Trace("")

        ' In Redaktion mode these check boxes are disabled but still loaded and saved with their
        ' current values. This runs only during first setup, and nothing shown enables them again.
        If AktuellerBetriebsmodus = Betriebsmodus.Redaktion Then
            ChkSchnelleinstieg.Enabled = False
            ChkWizardVerwenden.Enabled = False
            ChkLetztesUnternehmen.Enabled = False
            ChkLetzteBeurteilung.Enabled = False
            ChkSpalteAnhaenge.Enabled = False
            ChkSpalteRisiko.Enabled = False
            ChkSpalteDurchfuehrung.Enabled = False
            ChkSpalteWirksamkeit.Enabled = False
        End If
        Invalidate(True)
    End Sub

#Region "Daten Lesen / Schreiben"
    Sub DatenLaden()
        Log.Trace("")

        Try
            ' Once handlers are attached, a SelectedValue that differs from the current selection
            ' fires SelectedIndexChanged, so a reload also applies the stored scheme, design mode
            ' and log level.
            CboFarbschema.SelectedValue = ConfigurationManager.Farbschema
            CboDesignmodus.SelectedValue = ConfigurationManager.Designmodus
            CboLoglevel.SelectedValue = ConfigurationManager.LogLevel

            ChkSchnelleinstieg.Checked = ConfigurationManager.SkipIntro

            ChkLetzteBeurteilung.Checked = ConfigurationManager.LetzteBeurteilungOeffnen
            ChkLetztesUnternehmen.Checked = ConfigurationManager.LetztesUnternehmenOeffnen
            ChkWizardVerwenden.Checked = ConfigurationManager.WizardAnzeigen

            ' Column settings are stored as integers, and any positive value counts as shown.
            ChkSpalteAnhaenge.Checked = ConfigurationManager.SpalteAnzeigenAnhaenge > 0
            ChkSpalteArbeitsbereich.Checked = ConfigurationManager.SpalteAnzeigenArbeitsbereich > 0
            ChkSpalteArbeitsumgebung.Checked = ConfigurationManager.SpalteAnzeigenArbeitsumgebung > 0
            ChkSpalteDurchfuehrung.Checked = ConfigurationManager.SpalteAnzeigenDurchfuehrung > 0
            ChkSpalteGefaehrdung.Checked = ConfigurationManager.SpalteAnzeigenGefaehrdung > 0
            ChkSpalteRisiko.Checked = ConfigurationManager.SpalteAnzeigenRisiko > 0
            ChkSpalteSchutzmassnahmen.Checked = ConfigurationManager.SpalteAnzeigenSchutzmassnahmen > 0
            ChkSpalteTeilbereich.Checked = ConfigurationManager.SpalteAnzeigenTeilbereich > 0
            ChkSpalteWirksamkeit.Checked = ConfigurationManager.SpalteAnzeigenWirksamkeit > 0

            ' Puts focus on the first check box after loading.
            ChkSchnelleinstieg.Select()

        Catch ex As Exception
            Log.Error(ex)
            AuswahlDialog.SingleUse("Fehler beim Laden der Einstellungen: " + vbCrLf + ex.Message, MsgBoxStyle.Critical, "Fehler")
        End Try

        ' Runs after the Try, even when loading failed, and clears the changed flag that the
        ' handlers set while the controls were being filled.
        DatenAendern(False)
    End Sub

    ''' <summary>
    ''' Returns True with a confirmation text on success. It returns False with an empty message,
    ''' writing nothing, when no column is selected, and False with the error text when saving
    ''' throws.
    ''' </summary>
    Public Function DatenSpeichern() As ReturnValue
        Log.Trace("")
        Dim neustartnotwendig As Boolean = False
        Dim ret As New ReturnValue(False, "")

        Try

            ' At least one grid column must stay visible; otherwise nothing is saved.
            If Not (ChkSpalteArbeitsbereich.Checked Or ChkSpalteArbeitsumgebung.Checked Or ChkSpalteTeilbereich.Checked Or ChkSpalteGefaehrdung.Checked Or
               ChkSpalteAnhaenge.Checked Or ChkSpalteRisiko.Checked Or ChkSpalteSchutzmassnahmen.Checked Or ChkSpalteDurchfuehrung.Checked Or ChkSpalteWirksamkeit.Checked) Then

                AuswahlDialog.SingleUse("Bitte wählen Sie für die benutzerdefinierte Spaltenansicht mindestens eine Spalte zur Anzeige aus." + vbCrLf + vbCrLf +
                                       "Die Einstellungen wurden nicht gespeichert.", MsgBoxStyle.Information, "Hinweis")
                Return ret
            End If

            ConfigurationManager.Farbschema = CType(CboFarbschema.SelectedValue, Farbschemas)
            ConfigurationManager.Designmodus = CType(CboDesignmodus.SelectedValue, Designmodi)
            ' Builds the color scheme from the selection again and redraws the parent form.
            AngewendetesFarbschema = New Farbschema(CType(CboFarbschema.SelectedValue, Farbschemas))
            ParentForm.Invalidate(True)

            ConfigurationManager.LogLevel = CType(CboLoglevel.SelectedValue, Loglevel)

            ConfigurationManager.SkipIntro = ChkSchnelleinstieg.Checked

            ConfigurationManager.LetzteBeurteilungOeffnen = ChkLetzteBeurteilung.Checked
            If ConfigurationManager.LetzteBeurteilungOeffnen = False Then
                ' Turning the option off clears the remembered ID with -1, so nothing is reopened
                ' later.
                ConfigurationManager.LetzteBeurteilungID = -1
            End If
            ConfigurationManager.LetztesUnternehmenOeffnen = ChkLetztesUnternehmen.Checked
            If ConfigurationManager.LetztesUnternehmenOeffnen = False Then
                ConfigurationManager.LetztesUnternehmenID = -1
            End If
            ConfigurationManager.WizardAnzeigen = ChkWizardVerwenden.Checked

            ' A checked column keeps its stored positive value and an unchecked one becomes 0. For
            ' example, stored 3 and checked stays 3, stored 0 and checked becomes 1, and stored 3
            ' and unchecked becomes 0.
            ConfigurationManager.SpalteAnzeigenAnhaenge = If(ChkSpalteAnhaenge.Checked, Math.Max(ConfigurationManager.SpalteAnzeigenAnhaenge, 1), 0)
            ConfigurationManager.SpalteAnzeigenArbeitsbereich = If(ChkSpalteArbeitsbereich.Checked, Math.Max(ConfigurationManager.SpalteAnzeigenArbeitsbereich, 1), 0)
            ConfigurationManager.SpalteAnzeigenArbeitsumgebung = If(ChkSpalteArbeitsumgebung.Checked, Math.Max(ConfigurationManager.SpalteAnzeigenArbeitsumgebung, 1), 0)
            ConfigurationManager.SpalteAnzeigenDurchfuehrung = If(ChkSpalteDurchfuehrung.Checked, Math.Max(ConfigurationManager.SpalteAnzeigenDurchfuehrung, 1), 0)
            ConfigurationManager.SpalteAnzeigenGefaehrdung = If(ChkSpalteGefaehrdung.Checked, Math.Max(ConfigurationManager.SpalteAnzeigenGefaehrdung, 1), 0)
            ConfigurationManager.SpalteAnzeigenRisiko = If(ChkSpalteRisiko.Checked, Math.Max(ConfigurationManager.SpalteAnzeigenRisiko, 1), 0)
            ConfigurationManager.SpalteAnzeigenSchutzmassnahmen = If(ChkSpalteSchutzmassnahmen.Checked, Math.Max(ConfigurationManager.SpalteAnzeigenSchutzmassnahmen, 1), 0)
            ConfigurationManager.SpalteAnzeigenTeilbereich = If(ChkSpalteTeilbereich.Checked, Math.Max(ConfigurationManager.SpalteAnzeigenTeilbereich, 1), 0)
            ConfigurationManager.SpalteAnzeigenWirksamkeit = If(ChkSpalteWirksamkeit.Checked, Math.Max(ConfigurationManager.SpalteAnzeigenWirksamkeit, 1), 0)

            ret.SetValues(True, "Die Einstellungen wurden gespeichert.")

            ' Saving disables BtnOK again until the next edit.
            DatenAendern(False)

            If neustartnotwendig = True Then
                Dim result As String = AuswahlDialog.SingleUse("Das Programm muss neu gestartet werden, damit alle Änderungen wirksam werden. Möchten Sie das Programm jetzt neu starten?", New List(Of String) From {"Ja", "Nein"}, "Ja", "Nein", "Neu starten?")
                If result = "Ja" Then
                    Application.Restart()
                End If
            End If

        Catch ex As Exception
            Log.Error(ex)

            ' The error text is returned to the caller and also shown to the user here.
            ret.SetValues(False, "Fehler beim Speichern der Einstellungen: " + vbCrLf + ex.Message)
            AuswahlDialog.SingleUse(ret.Message, MsgBoxStyle.Critical, "Fehler")
        End Try

        Return ret
    End Function
#End Region

#Region "Button-Klick-Methoden"
    Private Sub DefinierterClick()
        Dim ret As ReturnValue = DatenSpeichern()
        ' The success message is shown only on True; a failed check or error has already shown its
        ' own dialog in DatenSpeichern.
        If ret = True Then
            AuswahlDialog.SingleUse(ret.Message, MsgBoxStyle.Information, "Speichern")
        End If
    End Sub

    ''' <summary>
    ''' Enter on the focused OK button saves just like a click.
    ''' </summary>
    Private Sub DefinierterEnter(sender As Object, e As KeyEventArgs)
        If e.KeyValue = Keys.Enter Then
            Dim ret As ReturnValue = DatenSpeichern()
            If ret = True Then
                AuswahlDialog.SingleUse(ret.Message, MsgBoxStyle.Information, "Speichern")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Cancel throws away the edits by reloading the stored values, which also disables BtnOK
    ''' again.
    ''' </summary>
    Private Sub DefinierterClickCancel()
        DatenLaden()
    End Sub

    Private Sub DefinierterEnterCancel(sender As Object, e As KeyEventArgs)
        If e.KeyValue = Keys.Enter Then
            DatenLaden()
        End If
    End Sub

    ''' <summary>
    ''' The dialog is modal and disposed by Using before the event is raised.
    ''' </summary>
    Private Sub DefinierterLesezeichenBearbeitenClick()
        Using dlg As New BenutzerLesezeichenTypBearbeiten()
            dlg.ShowDialog()
        End Using
        RaiseEvent LesezeichenEinstellungenWurdenGeändert()
    End Sub
#End Region

#Region "Combobox Datenänderung"
    Private Sub DefinierterDesignmodusGeaendert()
        DatenAendern(True)
        ' Applied to the running UI at once; DatenSpeichern only persists the choice.
        AngewendeterDesignmodus = CType(CboDesignmodus.SelectedValue, Designmodi)
        ParentForm.Invalidate(True)
    End Sub

    Private Sub DefinierterFarbschemaGeaendert()
        DatenAendern(True)
        ' The new scheme is assigned before FarbschemaWechseln runs and the parent form is
        ' redrawn.
        AngewendetesFarbschema = New Farbschema(CType(CboFarbschema.SelectedValue, Farbschemas))
        FarbschemaWechseln()
        ParentForm.Invalidate(True)
    End Sub

    Private Sub DefinierterLoglevelGeaendert()
        ' Any entry after the first one shows the notice about support mode before the level is
        ' switched.
        If CboLoglevel.SelectedIndex > 0 Then
            AuswahlDialog.SingleUse("Nach dem Aktivieren des Support-Modus, werden zahlreiche Aktionen und Eingaben des Benutzers aufgezeichnet. " + vbCrLf +
                                    "Dies kann die Leistung des Programms beeinträchtigen, einige Aktionen können dadurch deutlich länger dauern. " + vbCrLf +
                                    "Es werden keine Daten automatisch übermittelt. Die Übermittlung erfolgt ggf. manuell durch den Benutzer bzw. Administrator in Absprache mit einem Support-Mitarbeiter. " + vbCrLf +
                                    "Die Aktivierung dieser Option ist folglich nur im Support-Fall sinnvoll. ", MsgBoxStyle.Information, "Supportmodus")
        End If
        ' The level is switched immediately, not when the settings are saved.
        SwitchLoglevel(CType(CboLoglevel.SelectedValue, Loglevel), True)
        DatenAendern(True)
    End Sub
#End Region

#Region "Versch. Datenänderungen"

    Private Sub DefinierterDatenGeaendert()
        DatenAendern(True)
    End Sub


    Private Sub DefinierterLetztesUnternehmenCheckedChanged()
        ' Opening the last assessment needs its company, so unchecking the company unchecks the
        ' assessment too. That handler reacts only to a check, so the two handlers cannot call
        ' each other in a loop.
        If ChkLetztesUnternehmen.Checked = False Then
            ChkLetzteBeurteilung.Checked = False
        End If
        DatenAendern(True)
    End Sub

    Private Sub DefinierterLetzteBeurteilungCheckedChanged()
        ' Checking the assessment also checks the company. The company handler reacts only to an
        ' uncheck, so this does not start a loop.
        If ChkLetzteBeurteilung.Checked = True Then
            ChkLetztesUnternehmen.Checked = True
        End If
        DatenAendern(True)
    End Sub

    Private Sub DefinierterVisibleChanged()
        ' Reloads only when the panel is shown, not when it is hidden.
        If Visible Then
            DatenLaden()
        End If
    End Sub

#End Region

End Class
