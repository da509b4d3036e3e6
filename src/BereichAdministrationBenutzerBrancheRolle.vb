''' <summary>
''' A user control for editing one user's role in each Branche through a grid. On the first
''' HandleCreated it binds the role lists, loads one row per Branche value with the user's current
''' role, and then wires the buttons. User edits and the bulk apply mark the data as changed, which
''' enables OK. OK writes every row back into the user's role set and saves it to the database,
''' while Cancel reloads the grid from AngezeigterBenutzer. HandleEvents is false while the grid is
''' being filled, so rows added by code are not counted as edits.
''' </summary>
Public Class BereichAdministrationBenutzerBrancheRolle
    Inherits Basiselement

    Public DatenGeaendert As Boolean = False
    Public AngezeigterBenutzer As Benutzer = Nothing

    ''' <summary>
    ''' HandleCreated can fire again when a control's handle is recreated, so this flag makes the
    ''' setup below run only once and keeps AddHandlers from attaching duplicate Click handlers.
    ''' </summary>
    Private Property IstInitialisiert As Boolean = False
    Private Property HandleEvents As Boolean = False

    Public Sub Initialisieren() Handles Me.HandleCreated
        Log.Trace("")
        If IstInitialisiert Then Return
        Init()
        ' The role column's data source must be bound before DatenLaden adds rows, because each
        ' row's role cell holds an integer that has to match one of that column's values.
        RollenErstellen()
        DatenLaden()
        AddHandlers()
        IstInitialisiert = True
    End Sub

    Private Sub AddHandlers()
        AddHandler BtnOK.Click, AddressOf BtnOK_Click
        AddHandler BtnCancel.Click, AddressOf BtnCancel_Click
        AddHandler BtnRolleGenerellUebernehmen.Click, AddressOf BtnRolleGenerellUebernehmen_Click
    End Sub


    Private Sub DgvBenutzerBrancheRolle_DataError(sender As Object, e As DataGridViewDataErrorEventArgs) Handles DgvBenutzerBrancheRolle.DataError
        Log.Error(e.ToString)
    End Sub

    Private Sub DgvBenutzerBrancheRolle_CellBeginEdit(sender As Object, e As DataGridViewCellCancelEventArgs) Handles DgvBenutzerBrancheRolle.CellBeginEdit
        Log.Trace("")
        ' Only edits made after loading count, and starting an edit is enough to mark the data
        ' changed even if the value ends up the same.
        If HandleEvents Then DatenAendern(True)
    End Sub

    Private Sub RolleGenerellUebernehmen()
        Try
            ' SelectedValue is the integer value from the role dictionary, so choosing an entry
            ' whose value is 2 writes 2 into every row's role cell.
            Dim rolle As Branche = CInt(CboRolleGenerell.SelectedValue)
            For Each zeile As DataGridViewRow In DgvBenutzerBrancheRolle.Rows
                zeile.Cells(ColRolle.Index).Value = CInt(rolle)
            Next
            ' Setting cell values from code does not raise CellBeginEdit, so the change has to be
            ' flagged here explicitly.
            DatenAendern(True)
        Catch ex As Exception
            Log.Error(ex)
            AuswahlDialog.SingleUse("Fehler beim Laden der Daten: " & vbNewLine & ex.Message, MsgBoxStyle.Critical, "Fehler")
        End Try
    End Sub

    ''' <summary>
    ''' Keeps DatenGeaendert and the enabled state of the OK button in step, so OK is clickable only
    ''' while there are unsaved edits.
    ''' </summary>
    Private Sub DatenAendern(aendern As Boolean)
        If aendern Then
            BtnOK.Enabled = True
        Else
            BtnOK.Enabled = False
        End If
        DatenGeaendert = aendern
    End Sub

    Public Sub DatenLaden()
        Log.Trace("")
        Try
            HandleEvents = False

            LblBezeichnung.Text = "Kein Benutzer geladen."

            ' Mono verlässt sonst beim Leeren die aktuelle Zelle einer schon entfernten Zeile und bricht ab.
            DgvBenutzerBrancheRolle.CurrentCell = Nothing
            DgvBenutzerBrancheRolle.Rows.Clear()

            ' With no user set, the grid stays empty and the label keeps its placeholder text.
            If AngezeigterBenutzer IsNot Nothing Then
                LblBezeichnung.Text = "Berechtigung des Benutzers '" & AngezeigterBenutzer.Benutzername & "' in Branchen:"

                For Each val As Branche In [Enum].GetValues(GetType(Branche))
                    ' A role value that is missing from the role column's list, such as a negative
                    ' one filtered out in RollenErstellen, causes the grid to raise DataError,
                    ' which is only logged.
                    DgvBenutzerBrancheRolle.Rows.Add(ToDescription(val),
                                                     CInt(AngezeigterBenutzer.BranchenRollen.RolleErmitteln(val)))
                Next
            End If

            DatenAendern(False)
        Catch ex As Exception
            Log.Error(ex)
            AuswahlDialog.SingleUse("Fehler beim Laden der Daten: " & vbNewLine & ex.Message, MsgBoxStyle.Critical, "Fehler")
        Finally
            ' Runs even when loading fails, so user edits are tracked again afterwards.
            HandleEvents = True
        End Try
    End Sub

    Public Function DatenSpeichern() As ReturnValue
        Log.Trace("")
        ' Stays false when there is no user or the user's Id is not positive, so in that case
        ' nothing is written and the dialog stays open.
        Dim returnvalue As New ReturnValue(False, "")
        Try
            If AngezeigterBenutzer IsNot Nothing AndAlso AngezeigterBenutzer.Id > 0 Then
                For Each zeile As DataGridViewRow In DgvBenutzerBrancheRolle.Rows
                    ' The Branche is recovered from the description text shown in the row, so
                    ' ToDescription and GetValueFromDescription must map each value to a distinct
                    ' text and back.
                    AngezeigterBenutzer.BranchenRollen.RolleSetzen(
                        GetValueFromDescription(Of Branche)(zeile.Cells(ColBranche.Index).Value.ToString),
                        CInt(zeile.Cells(ColRolle.Index).Value))
                Next

                returnvalue = AngezeigterBenutzer.SpeichernInDB()
            End If

            ' After a successful save, the changed flag is cleared and OK is disabled again.
            If returnvalue = True Then DatenAendern(False)
            ' Set only when the save succeeded.
            If returnvalue = True Then ParentForm.DialogResult = DialogResult.OK
        Catch ex As Exception
            Log.Error(ex)
            ' Any exception becomes a failed result carrying the message, so callers see False
            ' instead of the exception.
            returnvalue.SetValues(False, ex.Message)
            AuswahlDialog.SingleUse("Fehler beim Speichern der Daten: " & vbNewLine & ex.Message, MsgBoxStyle.Critical, "Fehler")
        End Try
        Return returnvalue
    End Function

    Public Sub BranchenErstellen()
        Log.Trace("")
        Try
            'Datasource für DropDownColumn erstellen
            Dim dataSource As New Dictionary(Of String, Integer)()
            For Each val As Branche In [Enum].GetValues(GetType(Branche))
                ' Dictionary.Add throws if two values share the same description, and that error
                ' is caught and shown below.
                dataSource.Add(ToDescription(val), CInt(val))
            Next

            'Als Datasource zuweisen
            CType(Me.DgvBenutzerBrancheRolle.Columns(ColBranche.Index), DataGridViewComboBoxColumn).DisplayMember = "Key"
            CType(Me.DgvBenutzerBrancheRolle.Columns(ColBranche.Index), DataGridViewComboBoxColumn).ValueMember = "Value"
            CType(Me.DgvBenutzerBrancheRolle.Columns(ColBranche.Index), DataGridViewComboBoxColumn).DataSource = New BindingSource(dataSource, Nothing)
        Catch ex As Exception
            Log.Error(ex)
            AuswahlDialog.SingleUse("Fehler beim Laden der Branchen: " & vbNewLine & ex.Message, MsgBoxStyle.Critical, "Fehler")
        End Try
    End Sub

    Public Sub RollenErstellen()
        Log.Trace("")
        Try
            'Datasource für DropDownColumn erstellen
            Dim dataSource As New Dictionary(Of String, Integer)()
            For Each val As BenutzerRolle In [Enum].GetValues(GetType(BenutzerRolle))
                ' Roles with negative values are left out of both the grid column and the bulk
                ' combo box.
                If CInt(val) > -1 Then dataSource.Add(ToDescription(val), CInt(val))
            Next

            'Als Datasource zuweisen
            CType(Me.DgvBenutzerBrancheRolle.Columns(ColRolle.Index), DataGridViewComboBoxColumn).DisplayMember = "Key"
            CType(Me.DgvBenutzerBrancheRolle.Columns(ColRolle.Index), DataGridViewComboBoxColumn).ValueMember = "Value"
            CType(Me.DgvBenutzerBrancheRolle.Columns(ColRolle.Index), DataGridViewComboBoxColumn).DataSource = New BindingSource(dataSource, Nothing)

            Me.CboRolleGenerell.DisplayMember = "Key"
            Me.CboRolleGenerell.ValueMember = "Value"
            Me.CboRolleGenerell.DataSource = New BindingSource(dataSource, Nothing)
            ' Preselects the standard role for the bulk apply.
            CboRolleGenerell.SelectedValue = CInt(StandardBenutzerRolle)
        Catch ex As Exception
            Log.Error(ex)
            AuswahlDialog.SingleUse("Fehler beim Laden der Rollen: " & vbNewLine & ex.Message, MsgBoxStyle.Critical, "Fehler")
        End Try
    End Sub

    Private Sub BtnOK_Click(sender As Object, e As EventArgs)
        DatenSpeichern()
    End Sub

    Private Sub BtnCancel_Click(sender As Object, e As EventArgs)
        ' Cancel discards edits by rebuilding the grid from AngezeigterBenutzer's current role
        ' set, which also clears the changed flag.
        DatenLaden()
    End Sub
    Private Sub BtnRolleGenerellUebernehmen_Click(sender As Object, e As EventArgs)
        RolleGenerellUebernehmen()
    End Sub
End Class
