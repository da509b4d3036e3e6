''' <summary>
''' Settings panel where the user picks the database type (SQL Server or LocalDB) and its connection
''' values, shown from and written back to ConfigurationManager. Initialisieren must run first: it
''' binds the type combo, loads the stored values, lays out the panel and attaches the event
''' handlers, and it does that setup only once. The fields start locked; Bearbeiten unlocks them, OK
''' asks for confirmation and then calls DatenSpeichern, and Cancel reloads the stored values.
''' DatenSpeichern copies the old settings into a DbConfig, writes the new ones, tests the
''' connection and can create and initialise a new database. If a connection had been open before
''' and the new setting does not work, it puts the old settings back.
''' </summary>
Public Class BereichEinstellungenDatenbank
    Inherits Basiselement


    ''' <summary>
    ''' Changed only through DatenAendern together with BtnOK.Enabled, so True means there are
    ''' unsaved edits and OK is clickable.
    ''' </summary>
    Public Property DatenGeaendert As Boolean = False
    ''' <summary>
    ''' Shown in LblInfo by InfoTextAnzeigen, either alone or after a database-related startup error
    ''' message.
    ''' </summary>
    Private Property InfoDefaultText As String = "Geben Sie hier die zu verwendende Datenbank an. " & vbCrLf & "Falls die gewählte Datenbank nicht existiert wird sie angelegt."
    ''' <summary>
    ''' Guards Initialisieren so that Init, the combo binding and AddHandlers run once; a second
    ''' AddHandlers call would attach every handler twice.
    ''' </summary>
    Private Property IstInitialisiert As Boolean = False
    ''' <summary>
    ''' Filled by ConfigInStructureSpeichern and written back by ConfigAusStructureLaden; its fields
    ''' mirror the ConfigurationManager properties one by one, so a new connection setting has to be
    ''' added in all three places.
    ''' </summary>
    Private Structure DbConfig ' für die Möglichkei die DB Einstellungen vorübergehend zwischenzuspeichern


        Dim DBTyp As Globales.DatenbankTyp
        Dim SqlServerLocalDBDBName As String
        Dim SqlServerServerName As String
        Dim SqlServerDBName As String
        Dim SqlServerAuthTrusted As Boolean
        Dim SqlServerAuthUser As String
        Dim SqlServerAuthPass As String
    End Structure

    ''' <summary>
    ''' On the first call the order matters: the combo must be bound before DatenLaden sets
    ''' SelectedValue, and handlers are attached after the first load so that filling the fields
    ''' does not mark the data as changed. Later calls only reload the values and lock the fields
    ''' again.
    ''' </summary>
    Public Sub Initialisieren()
        NLogger.Log.Trace("")
        Try
            If Not IstInitialisiert Then
                Init()
                DatenbankypenErstellen()
                DatenLaden()
                ' Lays out the group for the loaded type; the Redaktion mode check then disables
                ' the inputs on top of that.
                AnsichtSqlserverLocaldbUmschalten()
                AnsichtRedaktionsmodusUmschalten()
                AddHandlers()

                IstInitialisiert = True
            Else
                ' Keine vollständige init, da sonst WV neue labels erstellt und oben links hinzufügt uns somit mit dem KS des WV kollidieren müsste
                DatenLaden()
                DatenBearbeiten(False)
            End If

            ' The debug panel is shown only while the JV_DEBUG_DEV flag is set.
            PnlJvDebugDev.Visible = JV_DEBUG_DEV
            InfoTextAnzeigen()
        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try

        ' Focus goes to the type combo after either path, even after a caught error.
        CboDBTyp.Select()
    End Sub


    ''' <summary>
    ''' Each button reacts both to a mouse click and to Enter released while it has focus, so
    ''' keyboard and mouse take the same path. Cancel just reloads from ConfigurationManager, which
    ''' discards the edits.
    ''' </summary>
    Private Sub AddHandlers()
        NLogger.Log.Trace("")

        AddHandler BtnOK.MouseClick, AddressOf DatenAenderungBestaetigenUndSpeichern
        AddHandler BtnOK.KeyUp, Sub(sender As Object, e As KeyEventArgs)
                                    If e.KeyValue = Keys.Enter Then DatenAenderungBestaetigenUndSpeichern()
                                End Sub
        AddHandler BtnCancel.MouseClick, AddressOf DatenLaden
        AddHandler BtnCancel.KeyUp, Sub(sender As Object, e As KeyEventArgs)
                                        If e.KeyValue = Keys.Enter Then DatenLaden()
                                    End Sub
        AddHandler BtnBearbeiten.MouseClick, AddressOf DatenBearbeitenMitSicherheitsabfrage
        AddHandler BtnBearbeiten.KeyUp, Sub(sender As Object, e As KeyEventArgs)
                                            If e.KeyValue = Keys.Enter Then DatenBearbeitenMitSicherheitsabfrage()
                                        End Sub

        AddHandler PbDatenbankDropen.Click, AddressOf DatenbankDropen
        AddHandler PbDatenbankInfosAnzeigen.Click, AddressOf DatenbankInfosAnzeigen

        ' Both handlers run on a type change, the layout switch first because it was added first,
        ' then the changed flag.
        AddHandler CboDBTyp.SelectedIndexChanged, AddressOf AnsichtSqlserverLocaldbUmschalten
        AddHandler CboDBTyp.SelectedIndexChanged, AddressOf DatenGeandertHandler
        AddHandler TxtLocalDBDBName.TextChanged, AddressOf DatenGeandertHandler
        AddHandler TxtSqlServerServername.TextChanged, AddressOf DatenGeandertHandler
        AddHandler TxtSqlServerDatenbankname.TextChanged, AddressOf DatenGeandertHandler
        ' The trusted-auth checkbox also enables or disables the user and password fields, not
        ' only the changed flag.
        AddHandler CkbSqlServerTrustedAuth.CheckedChanged, AddressOf AenderungTrustedAuthVerarbeiten
        AddHandler TxtSqlServerAuthUser.TextChanged, AddressOf DatenGeandertHandler
        AddHandler TxtSqlServerAuthPass.TextChanged, AddressOf DatenGeandertHandler

        ' Clicking a label moves focus to its input field.
        AddHandler LblDBTyp.Click, AddressOf LblDBTypClick
        AddHandler LblLocalDBDBName.Click, AddressOf LblLocalDBDBNameClick
        AddHandler LblSqlServerAuthUser.Click, AddressOf LblSqlServerAuthUserClick
        AddHandler LblSqlServerAuthPass.Click, AddressOf LblSqlServerAuthPassClick
        AddHandler LblSqlServerDatenbankname.Click, AddressOf LblSqlServerDatenbanknameClick
        AddHandler LblSqlServerServername.Click, AddressOf LblSqlServerServernameClick
        ' A double-click on the server-name label opens the debug-only tool in
        ' LblDatenbankDoubleClick.
        AddHandler LblSqlServerServername.DoubleClick, AddressOf LblDatenbankDoubleClick

        ' The info text is rebuilt each time the panel becomes visible, so it reflects the current
        ' startup result.
        AddHandler VisibleChanged, AddressOf SichtbarkeitGeaendert


    End Sub


    ''' <summary>
    ''' Priority is: explicit text first, then a failed startup whose message contains "Datenbank",
    ''' then the default text. InfoTextAnzeigen("x") shows only "x" and skips the other checks.
    ''' </summary>
    Public Sub InfoTextAnzeigen(Optional infoText As String = "")
        NLogger.Log.Trace("")
        If infoText <> "" Then
            LblInfo.Text = infoText
            Exit Sub
        ElseIf Programm.InitialisierungsErgebnis = False AndAlso Programm.InitialisierungsErgebnis.Message.Contains("Datenbank") Then
            LblInfo.Text = Programm.InitialisierungsErgebnis.Message & vbCrLf & vbCrLf & InfoDefaultText
            Exit Sub
        Else
            LblInfo.Text = InfoDefaultText
        End If

    End Sub

    ''' <summary>
    ''' Aktiviert den Speichern Button bzw. deaktiviert ihn
    ''' </summary>
    ''' <param name="geaendert"></param>
    Public Sub DatenAendern(geaendert As Boolean)
        ' The button's enabled state simply equals geaendert.
        If geaendert Then BtnOK.Enabled = True Else BtnOK.Enabled = False
        DatenGeaendert = geaendert
    End Sub

    ''' <summary>
    ''' Overwrites every field with the stored configuration, then locks the fields and clears the
    ''' changed flag. Setting the fields fires the TextChanged handlers, which set the flag to True,
    ''' so DatenAendern(False) has to come last.
    ''' </summary>
    Public Sub DatenLaden()
        NLogger.Log.Trace("")
        Try
            ' Matched against the "Value" member of the bound dictionary; once the handlers are
            ' attached, this also triggers the layout switch.
            CboDBTyp.SelectedValue = ConfigurationManager.DBTyp
            TxtLocalDBDBName.Text = ConfigurationManager.SqlServerLocalDBDBName
            TxtSqlServerServername.Text = ConfigurationManager.SqlServerServerName
            TxtSqlServerDatenbankname.Text = ConfigurationManager.SqlServerDBName
            CkbSqlServerTrustedAuth.Checked = ConfigurationManager.SqlServerAuthTrusted
            TxtSqlServerAuthUser.Text = ConfigurationManager.SqlServerAuthUser
            TxtSqlServerAuthPass.Text = ConfigurationManager.SqlServerAuthPass

        Catch ex As Exception
            ' On an error, the fields may be only partly filled; the method still locks them and
            ' clears the flag below.
            AuswahlDialog.SingleUse("Fehler beim Laden der Datenbankeinstellungen: " & vbCrLf & ex.Message, MsgBoxStyle.Exclamation, "Fehler")
        End Try

        DatenBearbeiten(False)
        DatenAendern(False)
    End Sub

    ''' <summary>
    ''' Builds one combo entry per enum value, keyed by its description text. Dictionary.Add throws
    ''' on a duplicate description; the catch then only logs it, and the combo stays unbound because
    ''' DataSource is set after the loop.
    ''' </summary>
    Private Sub DatenbankypenErstellen()
        NLogger.Log.Trace("")
        Try
            Dim datenbankTypen = New Dictionary(Of String, Globales.DatenbankTyp)
            For Each datenbankTyp As Globales.DatenbankTyp In System.Enum.GetValues(GetType(Globales.DatenbankTyp))
                datenbankTypen.Add(Globales.ToDescription(datenbankTyp), datenbankTyp)
            Next
            CboDBTyp.DisplayMember = "Key"
            CboDBTyp.ValueMember = "Value"
            ' A BindingSource over a dictionary yields KeyValuePair items, which is why
            ' DisplayMember and ValueMember are "Key" and "Value".
            CboDBTyp.DataSource = New BindingSource(datenbankTypen, Nothing)

        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Die Konfigurationswerte werden in eine structure übergeben (kopiert)
    ''' </summary>
    ''' <param name="config"></param>
    Private Sub ConfigInStructureSpeichern(ByRef config As DbConfig)
        config.DBTyp = ConfigurationManager.DBTyp
        config.SqlServerLocalDBDBName = ConfigurationManager.SqlServerLocalDBDBName
        config.SqlServerServerName = ConfigurationManager.SqlServerServerName
        config.SqlServerDBName = ConfigurationManager.SqlServerDBName
        config.SqlServerAuthTrusted = ConfigurationManager.SqlServerAuthTrusted
        config.SqlServerAuthUser = ConfigurationManager.SqlServerAuthUser
        config.SqlServerAuthPass = ConfigurationManager.SqlServerAuthPass
    End Sub

    ''' <summary>
    ''' Writes every snapshot field back to ConfigurationManager, undoing the assignments
    ''' DatenSpeichern made.
    ''' </summary>
    Private Sub ConfigAusStructureLaden(ByRef config As DbConfig)
        ConfigurationManager.DBTyp = config.DBTyp
        ConfigurationManager.SqlServerLocalDBDBName = config.SqlServerLocalDBDBName
        ConfigurationManager.SqlServerServerName = config.SqlServerServerName
        ConfigurationManager.SqlServerDBName = config.SqlServerDBName
        ConfigurationManager.SqlServerAuthTrusted = config.SqlServerAuthTrusted
        ConfigurationManager.SqlServerAuthUser = config.SqlServerAuthUser
        ConfigurationManager.SqlServerAuthPass = config.SqlServerAuthPass
    End Sub


    ''' <summary>
    ''' Locks or unlocks all inputs together, and sets the Bearbeiten button the opposite way. The
    ''' auth fields go through AnsichtTrustedAuthUmschalten after their direct assignment, so they
    ''' stay disabled while trusted auth is checked, even when unlocking.
    ''' </summary>
    Public Sub DatenBearbeiten(felderFreigeben As Boolean)
        NLogger.Log.Trace("")
        CboDBTyp.Enabled = felderFreigeben
        GrpSqlServer.Enabled = felderFreigeben
        TxtSqlServerServername.Enabled = felderFreigeben
        TxtSqlServerDatenbankname.Enabled = felderFreigeben
        CkbSqlServerTrustedAuth.Enabled = felderFreigeben
        TxtSqlServerAuthUser.Enabled = felderFreigeben
        TxtSqlServerAuthPass.Enabled = felderFreigeben
        AnsichtTrustedAuthUmschalten(felderFreigeben)
        GrpSqlLocalDB.Enabled = felderFreigeben
        TxtLocalDBDBName.Enabled = felderFreigeben
        BtnBearbeiten.Enabled = Not felderFreigeben
        ' Forces an immediate repaint so the enabled state is visible at once.
        Refresh()
    End Sub

    ''' <summary>
    ''' If the user declines, DatenLaden puts the stored values back into the fields.
    ''' </summary>
    Public Sub DatenAenderungBestaetigenUndSpeichern()
        NLogger.Log.Trace("")
        If DatenAenderungBestaetigen() Then
            DatenSpeichern()
        Else
            DatenLaden()
        End If
    End Sub

    ''' <summary>
    ''' Returns True only when the save option is picked; closing or cancelling gives the revert
    ''' option, and an exception is logged and yields False.
    ''' </summary>
    Public Function DatenAenderungBestaetigen() As Boolean
        NLogger.Log.Trace("")
        Dim ergebnis As Boolean = False
        Try
            Dim selection As String = AuswahlDialog.SingleUse("Diese Einstellung sollte nur durch Administratoren oder Benutzer mit entsprechender Erfahrung vorgenommen werden." & vbCrLf & "Eine Fehlbedienung könnte zur Folge haben, dass sie Ihre bereits erfassten Daten verlieren!" & vbCrLf & "Sind Sie wirklich sicher, dass Sie die Änderungen speichern wollen?",
                                                            New List(Of String) From {"Ja, speichern", "Abbrechen und Änderung rückgängig machen"}, "Abbrechen und Änderung rückgängig machen", "Abbrechen und Änderung rückgängig machen", "Speichern?")

            ' The comparison relies on the exact option label, so the list above and this text
            ' must be changed together.
            If selection = "Ja, speichern" Then
                ergebnis = True
            Else
                ergebnis = False

            End If
        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
        Return ergebnis


    End Function


    ''' <summary>
    ''' The returned ReturnValue stays successful unless an exception is caught. The connection and
    ''' creation outcomes live in verbindungsErgebnis and are only shown or acted on, never
    ''' returned. When erstellungErzwingen is True, the create question and the final message box
    ''' are skipped.
    ''' </summary>
    Public Function DatenSpeichern(Optional erstellungErzwingen As Boolean = False) As ReturnValue
        NLogger.Log.Trace("")
        Dim ergebnis As New ReturnValue(True, "")
        Try
            ' Alte DB Verbindung sichern
            Dim oldConfig As DbConfig
            ' The snapshot is taken before any field value overwrites the configuration.
            ConfigInStructureSpeichern(oldConfig)
            ' Whether a working connection was open before decides later whether the old settings
            ' are restored.
            Dim verbindungBereitsHergestellt As Boolean
            If DatabaseConnectionManager.CurrentConnection IsNot Nothing AndAlso DatabaseConnectionManager.CurrentConnection.State = ConnectionState.Open Then
                verbindungBereitsHergestellt = True
            Else
                verbindungBereitsHergestellt = False
            End If

            ConfigurationManager.DBTyp = CboDBTyp.SelectedValue
            ConfigurationManager.SqlServerLocalDBDBName = TxtLocalDBDBName.Text
            ConfigurationManager.SqlServerServerName = TxtSqlServerServername.Text
            ConfigurationManager.SqlServerDBName = TxtSqlServerDatenbankname.Text
            ConfigurationManager.SqlServerAuthTrusted = CkbSqlServerTrustedAuth.Checked
            ' With trusted auth, the stored user and password are cleared even if the text boxes
            ' still hold values.
            If CkbSqlServerTrustedAuth.Checked Then
                ConfigurationManager.SqlServerAuthUser = ""
                ConfigurationManager.SqlServerAuthPass = ""

            Else
                ConfigurationManager.SqlServerAuthUser = TxtSqlServerAuthUser.Text
                ConfigurationManager.SqlServerAuthPass = TxtSqlServerAuthPass.Text
            End If
            Cursor = Cursors.WaitCursor

            ' Test ob DB Verbindung funktioniert. Wenn nicht DB Anlegen.
            DatabaseConnectionManager.CloseCurrentConnection()
            ' The previous connection is closed first, so this check is not answered by the old
            ' open connection.
            Dim verbindungsErgebnis As ReturnValue = DatabaseTools.CheckDatabaseConnection()
            ' Starts as erstellungErzwingen; True skips the question and goes straight to
            ' creating.
            Dim datenbankAnlegen As Boolean = erstellungErzwingen
            If Not verbindungsErgebnis.Success Then
                verbindungsErgebnis.Message = "Fehler beim Verbinden mit der Datenbank: " & vbCrLf & verbindungsErgebnis.Message & vbCrLf & ""
                If datenbankAnlegen = False Then

                    ' "Ja" chooses creation, while "Nein", the default and cancel option, leaves
                    ' datenbankAnlegen False so only the restore step below can apply.
                    Using auswahl As New AuswahlDialog("Die Datenbankverbindung konnte nicht hergestellt werden." & vbCrLf & "Möchten Sie versuchen eine neue Datenbank anzulegen?", New List(Of String) From {"Ja", "Nein", "Programm neu starten"}, "Ja", "Nein", "Neue Datenbank anlegen?")
                    auswahl.Owner = ParentForm
                    auswahl.ShowDialog()
                    ' Both sides are uppercased, which is why the restart case compares against
                    ' the uppercased label.
                    Select Case auswahl.SelectedOption.ToUpper
                        Case "JA"
                            datenbankAnlegen = True
                        Case "Programm neu starten".ToUpper
                            ' To avoid database connection race conditions (database is not ready yet) on next program start
                            ConfigurationManager.LetzterProgrammstart = ""
                            ' The method returns right after requesting the restart, with ergebnis
                            ' still successful.
                            Application.Restart()
                            Return ergebnis
                    End Select
                    End Using
                End If
                If datenbankAnlegen = True Then
                    Cursor = Cursors.WaitCursor
                    verbindungsErgebnis = DatabaseTools.CreateDatabase()

                    ' On a failed create, only the message is prefixed and the retry loop is
                    ' skipped.
                    If verbindungsErgebnis = False Then
                        verbindungsErgebnis.SetValues(False, "Fehler beim Anlegen der Datenbank: " & vbCrLf & verbindungsErgebnis.Message)
                    Else
                        ' Up to 5 attempts, each preceded by a 2-second sleep on the calling
                        ' thread, which is the UI thread when reached through OK. If DoUpdate
                        ' fails every time, the panel blocks for 5 × 2 = 10 seconds.
                        Dim countMax As Integer = 5
                        Dim count As Integer = 0
                        While count < countMax
                            System.Threading.Thread.Sleep(2000)
                            verbindungsErgebnis = DatabaseUpdater.DoUpdate(False)
                            If verbindungsErgebnis = False Then
                                verbindungsErgebnis.SetValues(False, "Fehler beim Initialisieren der Datenbank: " & vbCrLf & verbindungsErgebnis.Message)
                                count += 1
                            Else
                                ' If connecting fails, count is raised below and the loop tries
                                ' again.
                                verbindungsErgebnis = Programm.DatenbankVerbinden()
                                If verbindungsErgebnis = True Then
                                    ' On a new database, loading can fail; saving then writes the
                                    ' initial record.
                                    verbindungsErgebnis = ProgrammVerwaltung.LadenAusDb()
                                    If verbindungsErgebnis = False Then
                                        verbindungsErgebnis = ProgrammVerwaltung.SpeichernInDB()
                                    End If
                                    If verbindungsErgebnis = True Then
                                        ' The stored program version is stamped to the running
                                        ' version and saved again.
                                        ProgrammVerwaltung.ProgrammStandVersion = ProgrammVerwaltung.ProgrammVersion
                                        verbindungsErgebnis = ProgrammVerwaltung.SpeichernInDB()
                                    End If
                                    If verbindungsErgebnis = True Then
                                        verbindungsErgebnis.SetValues(True, "Die Datenbank wurde erfolgreich angelegt und initialisiert.")
                                        DatenAendern(False)
                                        Exit While
                                    End If
                                    ' The database exists but the program-management step failed.
                                    ' This is marked as success with an explanatory message, and
                                    ' the loop keeps trying until count reaches 5.
                                    verbindungsErgebnis.SetValues(True, "Die Datenbank wurde erfolgreich angelegt und initialisiert aber Fehler beim Initialisieren der ProgrammVerwaltung: " & vbCrLf & verbindungsErgebnis.Message)
                                End If
                                count += 1
                            End If
                        End While

                    End If
                    Cursor = Cursors.Default

                    ' The outcome message is shown only when creation was not forced by the
                    ' caller.
                    If erstellungErzwingen = False Then AuswahlDialog.SingleUse(verbindungsErgebnis.Message, MsgBoxStyle.OkOnly, "Datenbank")
                End If
                ' Restores only if a connection was open before, and either creation was not
                ' chosen or creation failed. Since And binds tighter than Or, this reads as (not
                ' creating) Or (creating And failed).
                If verbindungBereitsHergestellt AndAlso (datenbankAnlegen = False Or datenbankAnlegen = True And verbindungsErgebnis = False) Then
                    DatabaseConnectionManager.CloseCurrentConnection()
                    ConfigAusStructureLaden(oldConfig)
                    DatenLaden()
                    ' After a failed startup, OK stays enabled so the user can retry; otherwise
                    ' the restored settings are used to reopen the connection.
                    If Programm.InitialisierungsErgebnis = False Then
                        DatenAendern(True)
                    Else
                        DatabaseConnectionManager.CurrentConnection = DatabaseConnectionManager.GetCurrentConnection()
                        DatabaseConnectionManager.CurrentConnection.Open()
                    End If
                End If
            End If

            Cursor = Cursors.Default
            ' On success the main window is reinitialised so it works on the new database.
            If verbindungsErgebnis = True Then
                DatenAendern(False)
                Hauptfenster.Initialisieren(New ReturnValue(True, ""))

            End If
        Catch ex As Exception
            NLogger.Log.Error(ex)
            ' The exception turns the returned result into a failure and is also shown to the
            ' user.
            ergebnis.SetValues(False, ex.Message)
            AuswahlDialog.SingleUse("Fehler beim Speichern des Datebankeinstellungen: " & vbCrLf & ex.Message, MsgBoxStyle.Critical, "Fehler")


        End Try

        Return ergebnis

    End Function


    ''' <summary>
    ''' Shows one group and moves OK, Cancel, Bearbeiten and the debug panel 10 px below it. A group
    ''' at Y=40 with height 200 puts them at Y=250. Before the combo is bound, or for an unknown
    ''' type, only a warning is logged and the layout stays.
    ''' </summary>
    Private Sub AnsichtSqlserverLocaldbUmschalten()
        NLogger.Log.Trace("")
        Select Case CboDBTyp.SelectedValue

            Case Globales.DatenbankTyp.SqlServer
                GrpSqlServer.Visible = True
                GrpSqlServer.Enabled = True
                GrpSqlLocalDB.Visible = False
                GrpSqlLocalDB.Enabled = False

                BtnOK.Location = New Point(BtnOK.Location.X, GrpSqlServer.Location.Y + GrpSqlServer.Height + 10)
                BtnCancel.Location = New Point(BtnCancel.Location.X, GrpSqlServer.Location.Y + GrpSqlServer.Height + 10)
                BtnBearbeiten.Location = New Point(BtnBearbeiten.Location.X, GrpSqlServer.Location.Y + GrpSqlServer.Height + 10)
                PnlJvDebugDev.Location = New Point(PnlJvDebugDev.Location.X, GrpSqlServer.Location.Y + GrpSqlServer.Height + 10)

            Case Globales.DatenbankTyp.SqlLocalDb
                GrpSqlServer.Visible = False
                GrpSqlServer.Enabled = False
                GrpSqlLocalDB.Visible = True
                GrpSqlLocalDB.Enabled = True

                BtnOK.Location = New Point(BtnOK.Location.X, GrpSqlLocalDB.Location.Y + GrpSqlLocalDB.Height + 10)
                BtnCancel.Location = New Point(BtnCancel.Location.X, GrpSqlLocalDB.Location.Y + GrpSqlLocalDB.Height + 10)
                BtnBearbeiten.Location = New Point(BtnBearbeiten.Location.X, GrpSqlLocalDB.Location.Y + GrpSqlLocalDB.Height + 10)
                PnlJvDebugDev.Location = New Point(PnlJvDebugDev.Location.X, GrpSqlLocalDB.Location.Y + GrpSqlLocalDB.Height + 10)
            Case Else
                NLogger.Log.Warn("DBTyp unbekannt")

        End Select
        Invalidate(True)
    End Sub

    ''' <summary>
    ''' A checked trusted-auth box always disables user and password; otherwise they follow
    ''' felderFreigeben.
    ''' </summary>
    Private Sub AnsichtTrustedAuthUmschalten(felderFreigeben As Boolean)
        NLogger.Log.Trace("")
        If CkbSqlServerTrustedAuth.Checked Then
            TxtSqlServerAuthUser.Enabled = False
            TxtSqlServerAuthPass.Enabled = False
        Else
            TxtSqlServerAuthUser.Enabled = felderFreigeben
            TxtSqlServerAuthPass.Enabled = felderFreigeben
        End If
        Invalidate(True)
    End Sub

    ''' <summary>
    ''' This only ever disables inputs and never enables them again; later calls to DatenBearbeiten
    ''' decide the enabled state.
    ''' </summary>
    Private Sub AnsichtRedaktionsmodusUmschalten()
        NLogger.Log.Trace("")
        If AktuellerBetriebsmodus = Betriebsmodus.Redaktion Then
            CboDBTyp.Enabled = False
            TxtLocalDBDBName.Enabled = False
            TxtSqlServerServername.Enabled = False
            TxtSqlServerDatenbankname.Enabled = False
            CkbSqlServerTrustedAuth.Enabled = False
            TxtSqlServerAuthUser.Enabled = False
            TxtSqlServerAuthPass.Enabled = False
        End If
        Invalidate(True)


    End Sub


    Private Sub DatenbankInfosAnzeigen(sender As Object, e As EventArgs)
        NLogger.Log.Trace("")
        ' The info dialog is shown modally and disposed after it closes.
        Dim dbinfo As New DatenbankInfo()
        dbinfo.ShowDialog()
        dbinfo.Dispose()
    End Sub


    ''' <summary>
    ''' Works on the stored configuration, not the fields, so unsaved edits do not affect which
    ''' database is dropped. It asks only when the stored type has its names filled in, with "Nein"
    ''' as the default answer.
    ''' </summary>
    Private Sub DatenbankDropen(sender As Object, e As EventArgs)

        NLogger.Log.Trace("")
        If (ConfigurationManager.DBTyp = Globales.DatenbankTyp.SqlServer And Not ConfigurationManager.SqlServerServerName = "" And Not ConfigurationManager.SqlServerDBName = "") Or (ConfigurationManager.DBTyp = Globales.DatenbankTyp.SqlLocalDb And Not ConfigurationManager.SqlServerLocalDBDBName = "") Then
            ' confirmation box

            If AuswahlDialog.SingleUse("Sind Sie sicher, dass Sie die aktuell eingestellte Datenbank löschen wollen? Alle Ihre Daten gehen dadurch evtl. verloren.",
                                           New List(Of String) From {"Ja", "Nein"}, "Nein", "Nein", "Drop Database") = "Ja" Then
                Dim result As ReturnValue = DatabaseTools.DropDatabase()
                ' Only a failure is reported; a successful drop shows nothing further.
                If result = False Then

                    AuswahlDialog.SingleUse("Die Datenbank konnte evtl. nicht entfernt werden: " & vbCrLf & result.Message, MsgBoxStyle.Exclamation, "Datenbank")
                    Exit Sub


                End If
            End If

        Else
            AuswahlDialog.SingleUse("Es ist aktuell keine Datenbank eingestellt.", MsgBoxStyle.Information, "Datenbank")
        End If

    End Sub


#Region "Liste Handlers"
    ''' <summary>
    ''' In Redaktion mode editing is refused. Only with the debug flag or the config override is an
    ''' ignore option offered, which then unlocks the fields; in other modes the fields unlock
    ''' directly.
    ''' </summary>
    Private Sub DatenBearbeitenMitSicherheitsabfrage()
        If AktuellerBetriebsmodus = Betriebsmodus.Redaktion Then
            If JV_DEBUG_DEV Or ConfigurationManager.JV_DEBUG_DEV_redaktionseinstellung_ueberschreiben Then
                If AuswahlDialog.SingleUse("Im Redaktionsmodus kann die Datenbankverbindung nicht geändert werden.",
                                           New List(Of String) From {"OK", "[JV_DEBUG_DEV] Ignorieren"}, "OK", "Redaktionsmodus", "") = "[JV_DEBUG_DEV] Ignorieren" Then
                    DatenBearbeiten(True)
                    Exit Sub
                End If
            Else
                AuswahlDialog.SingleUse("Im Redaktionsmodus kann die Datenbankverbindung nicht geändert werden.", MsgBoxStyle.OkOnly, "")
                Exit Sub
            End If
        Else
            DatenBearbeiten(True)
        End If
    End Sub

    Private Sub DatenGeandertHandler(sender As Object, e As EventArgs)
        DatenAendern(True)
    End Sub


    ''' <summary>
    ''' Passes True because the checkbox can be toggled only while the fields are unlocked.
    ''' </summary>
    Private Sub AenderungTrustedAuthVerarbeiten(sender As Object, e As EventArgs)

        DatenAendern(True)
        AnsichtTrustedAuthUmschalten(True)
    End Sub

    Private Sub LblDBTypClick(sender As Object, e As EventArgs)
        CboDBTyp.Select()
    End Sub

    Private Sub LblLocalDBDBNameClick(sender As Object, e As EventArgs)
        ' Puts the caret at the end of the existing text before focusing the box.
        TxtLocalDBDBName.Select(TxtLocalDBDBName.Text.Length, 0)
        TxtLocalDBDBName.Select()
    End Sub


    Private Sub LblSqlServerAuthUserClick(sender As Object, e As EventArgs)
        TxtSqlServerAuthUser.Select(TxtSqlServerAuthUser.Text.Length, 0)
        TxtSqlServerAuthUser.Select()
    End Sub

    Private Sub LblSqlServerAuthPassClick(sender As Object, e As EventArgs)
        TxtSqlServerAuthPass.Select(TxtSqlServerAuthPass.Text.Length, 0)
        TxtSqlServerAuthPass.Select()

    End Sub

    Private Sub LblSqlServerDatenbanknameClick(sender As Object, e As EventArgs)
        TxtSqlServerDatenbankname.Select(TxtSqlServerDatenbankname.Text.Length, 0)
        TxtSqlServerDatenbankname.Select()

    End Sub

    Private Sub LblSqlServerServernameClick(sender As Object, e As EventArgs)
        TxtSqlServerServername.Select(TxtSqlServerServername.Text.Length, 0)
        TxtSqlServerServername.Select()
    End Sub

    Private Sub LblDatenbankDoubleClick(sender As Object, e As EventArgs)
        ' All three conditions are required: the debug flag, Redaktion mode and the config
        ' override.
        If JV_DEBUG_DEV AndAlso AktuellerBetriebsmodus = Betriebsmodus.Redaktion AndAlso ConfigurationManager.JV_DEBUG_DEV_redaktionseinstellung_ueberschreiben Then
            Dim description As String = "[JV_DEBUG_DEV]" & vbCrLf & "Diese DB zum Redaktionsdummy machen, also den aktuellen Benutzer zum SuperUser machen und Config ggf. von LocalDb auf SQLServer umstellen?"

            Dim options As New List(Of String)
            options.Add("Ja")
            options.Add("Ja aber nur temporär zum Admin machen")
            options.Add("Ja aber nur Config umstellen")
            options.Add("Nein")
            Using fDialog As New AuswahlDialog(description, options, "Nein", "Nein", "[JV_DEBUG_DEV] Redaktion umschalten?")
                fDialog.Owner = ParentForm
                fDialog.ShowDialog()
                ' Every option except "Nein" starts with "JA" after uppercasing, so the three
                ' variants share this branch.
                If fDialog.SelectedOption.ToUpper.StartsWith("JA") Then
                    ' Save changes to Localdb
                    If ConfigurationManager.DBTyp = Globales.DatenbankTyp.SqlLocalDb Then
                        ' For a stored LocalDB type, the LocalDB default instance name is written
                        ' into the server-name field, and DatenSpeichern then stores all current
                        ' field values.
                        TxtSqlServerServername.Text = "(localdb)\MSSQLLocalDB"
                        DatenSpeichern()
                    End If
                    ' Unless the config-only option was picked, the current user becomes
                    ' SuperUser. This is saved to the database except for the temporary option, so
                    ' the temporary rights last only in memory.
                    If fDialog.SelectedOption.ToUpper.Contains("NUR CONFIG") = False Then
                        AktuellerBenutzer.Berechtigung = BenutzerBerechtigung.SuperUser
                        If fDialog.SelectedOption.ToUpper.Contains("TEMPORÄR ZUM ADMIN") = False Then

                            AktuellerBenutzer.SpeichernInDB()

                        End If
                    End If
                End If
            End Using

        End If

    End Sub

    Private Sub SichtbarkeitGeaendert(sender As Object, e As EventArgs)
        ' Only the change to visible matters; hiding the panel does nothing.
        If Visible Then
            InfoTextAnzeigen()
        End If
    End Sub

#End Region
End Class
