' Manages the debit card rules of the selected account, along with the key and focus handlers of
' the two alert fields. Add, modify, delete and reorder actions first change the in-memory table
' "CB" of oDataSetMain and the grid DGV_CB. Each action then appends a CardDebitUpdate to
' _pendingAccountUpdates, which carries the full card structure and an UpdateKind. The methods
' that take a CardDebit or ids and run SQL against oConnection are the database side of the AddCB,
' ModifyCB, DeleteCB, FirstCB and UpUB kinds. Card names are stored encrypted with an EncryptData
' keyed by Get_StringId() and the account id, and are decrypted whenever a row is read back into a
' structure.
Imports GesFineClass
Imports GesFineClass.GF_Date
Imports GesFineClass.GF_Array
Imports GesFineClass.GF_Position
Imports GesFineClass.GF_String
Imports GesFineClass.GF_Object
Imports GesFineClass.GF_DateTime
Imports GesFineClass.GF_Math
Imports GesFineClass.EncryptData
Imports GesFineClass.PatternMatching
Imports GesFineClass.FormControlsSave
Imports GesFineClass.FileAndFolder
Imports GesFineClass.File
Imports GesFineClass.Stopwatch
Imports GesFineClass.DGV
Imports GesFineClass.Drive
Imports GesFineClass.GF_Button
Imports GesFineClass.GF_NumericUpDown
Imports GesFineClass.GF_GroupBox
Imports GesFineClass.GF_CheckBox
Imports GesFineClass.GF_TextBox
Imports GesFineClass.GF_Chart
Imports GesFineClass.GF_Form
Imports GesFineClass.GF_RadioButton
Imports GesFineClass.GF_ComboBox
Imports GesFineClass.GF_Label
Imports GesFineBdd
Imports GesFineBdd.ShowDataDelete
Imports GesFineIcon.Icone
Imports SelectAccount.PILOTAGE


Partial Public Class SelectAccountForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Alert2 handlers delegate to the shared numeric-field helpers: this one handles the decimal
    ''' separator key, the next turns Enter into Tab, and the third selects the field on entry in
    ''' Modify mode.
    ''' </summary>
    Private Sub OnAlert2KeyDecimalSeparator(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        NUD_KeyDecimalSeparator(sender, e)
    End Sub
    Private Sub OnAlert2KeyEnterToTab(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        NUD_KeyEnterToTab(e)
    End Sub
    Private Sub OnAlert2Enter(ByVal sender As Object, ByVal e As System.EventArgs)
        NUD_Select(NUD_Alert2, BddMod.FormType.Modify)
    End Sub
    ''' <summary>
    ''' Keeps NUD_Alert3 consistent with NUD_Alert2 once the user leaves the field.
    ''' </summary>
    Private Sub OnAlert3ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Try

            ' While bGlobalInProgress is set, leaving the field neither reformats it nor updates
            ' _initialAlert3.
            If AccountVariable.bGlobalInProgress = False Then

                ' Formatting runs before the range check, so the comparison below sees the
                ' formatted value.
                NUD_Format_Transaction(NUD_Alert3, 0, 0, AccountVariable.bGlobalInProgress)

                ' Zero is always accepted. A non-zero value below NUD_Alert2 is replaced by
                ' the last accepted value. For example, with NUD_Alert2 at 5, entering 3
                ' restores the previous value, while 0 or 7 is kept and stored.
                If NUD_Alert3.Value <> 0 AndAlso NUD_Alert3.Value < NUD_Alert2.Value Then
                    NUD_Alert3.Value = _initialAlert3
                Else
                    ' _initialAlert3 is the fallback that the next rejected entry is restored to,
                    ' so it only ever holds a value that passed the check.
                    _initialAlert3 = NUD_Alert3.Value
                End If

            End If

        Catch ex As Exception
            ' Errors are shown in a dialog with the message and stack trace instead of being
            ' rethrown, so the handler always returns normally; every method below follows the
            ' same pattern.
            oMsg.ShowDialog(ex.Message & System.Environment.NewLine & ex.StackTrace, "eyJQcm9qZWN0TmFtZSI6Ikdlc0ZpbmUiLCJDaGVja3N1bSI6InFhUG9VMGtQVzNBT3hGK0s4RTZIQlE9PSIsIkZvcm1OYW1lIjoiRl9BIiwiT2JmdXNjYXRlIjpmYWxzZX0=", MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub
    Private Sub OnAlert3KeyDecimalSeparator(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        NUD_KeyDecimalSeparator(sender, e)
    End Sub
    Private Sub OnAlert3KeyEnterToTab(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        NUD_KeyEnterToTab(e)
    End Sub
    Private Sub OnAlert3Enter(ByVal sender As Object, ByVal e As System.EventArgs)
        NUD_Select(NUD_Alert3, BddMod.FormType.Modify)
    End Sub
    ''' <summary>
    ''' The notification combo box gets the same Enter-as-Tab behaviour through its own helper.
    ''' </summary>
    Private Sub OnNotificationKeyEnterToTab(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        CB_KeyEnterToTab(e)
    End Sub
    ''' <summary>
    ''' Opens DebitRuleForm in Add mode and, when the dialog leaves a non-negative line index in
    ''' stCB, appends the new card to the table and grid and queues an AddCB entry. The code reads
    ''' the results back from stCB after Add returns, so it relies on the dialog filling that
    ''' structure through its parameter.
    ''' </summary>
    Private Sub AddCardDebit()
        Try
            Dim oF_CB As DebitRuleForm
            Dim stCB As BddMod.CardDebit = Nothing
            ' The owning account id is set before the dialog opens, so the new card is tied to the
            ' account being edited.
            With stCB
                .iIdAccount = _accountId
            End With
            oF_CB = New DebitRuleForm
            oF_CB.eFormType = BddMod.FormType.Add
            oF_CB.oHandleParent = Handle
            oF_CB.Add(stCB)
            Application.DoEvents()
            ' A negative line index skips everything below, so nothing is added to the table, the
            ' grid or the pending list.
            If stCB.iIndexLineDGV >= 0 Then
                Dim oNewRow As DataRow = oDataSetMain.Tables("CB").NewRow
                ' The key pair is Get_StringId() plus the account id, and Modify and Delete build
                ' the same pair to decrypt. A name encrypted under one account therefore only
                ' decrypts under that account's id.
                Dim oEncrypt As EncryptData = New EncryptData(Get_StringId(), Get_StringId(_accountId))
                oNewRow("IdCB") = stCB.iIdCB
                oNewRow("Archived") = stCB.bArchived
                ' The new row always goes at the end: with 4 rows in the grid it gets IndexLineDGV
                ' 4 and is inserted at position 4.
                oNewRow("IndexLineDGV") = DGV_CB.Rows.Count
                oNewRow("IdAccount") = stCB.iIdAccount
                oNewRow("NameCB") = oEncrypt.EncryptData(stCB.stNameDecrypted)
                oNewRow("WorkingDayDebit") = stCB.bWorkingDayDebit
                oNewRow("PeriodOfConsideration") = stCB.iPeriodOfConsideration
                oNewRow("DefferedDebit") = stCB.bDefferedDebit
                oNewRow("FixedDay") = stCB.iFixedDay
                oNewRow("DebitDay") = stCB.iDebitDay
                oDataSetMain.Tables("CB").Rows.InsertAt(oNewRow, DGV_CB.Rows.Count)
                ' AcceptChanges marks the row as unchanged, so the dataset holds no pending change
                ' of its own; the database change is carried only by the queued entry.
                oDataSetMain.Tables("CB").AcceptChanges()
                ' Setting the row count to 0 and then back to the table count makes the grid drop
                ' its rows and rebuild them from the table, which now includes the new one.
                DGV_CB.RowCount = 0
                DGV_CB.RowCount = oDataSetMain.Tables("CB").Rows.Count
                Dim oAddDelete As BddMod.CardDebitUpdate
                oAddDelete.strCB = stCB
                oAddDelete.UpdateKind = BddMod.UpdateType.AddCB
                _pendingAccountUpdates.Add(oAddDelete)
                ' The new line is found again by its decrypted name in the DGV_CB_f_d column and
                ' selected.
                DGV_SelectLineFromId(stCB.stNameDecrypted, DGV_CB_f_d.Index, DGV_CB, -1)
            End If
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & System.Environment.NewLine & ex.StackTrace, "eyJQcm9qZWN0TmFtZSI6Ikdlc0ZpbmUiLCJDaGVja3N1bSI6InFhUG9VMGtQVzNBT3hGK0s4RTZIQlE9PSIsIkZvcm1OYW1lIjoiRl9BIiwiT2JmdXNjYXRlIjpmYWxzZX0=", MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub
    ''' <summary>
    ''' Writes one card with an INSERT built by string concatenation. IdCB is not in the column
    ''' list. IndexLineDGV is the number of the account's CB rows already in the database plus one,
    ''' so 3 existing rows give the new card 4.
    ''' </summary>
    Private Sub InsertCardDebitRecord(ByVal stCB As CardDebit)
        Try
            Dim iLine As Integer
            Dim strlSQL As String
            iLine = Get_NbRecordTableNoInDataset(New String() {stCB.iIdAccount.ToString}, New String() {"IdAccount"}, "CB", oConnection) + 1
            Dim oEncrypt As EncryptData = New EncryptData(Get_StringId(), Get_StringId(stCB.iIdAccount))
            ' Booleans go through Get_BoolToSQL, numbers through CStr, and the name is encrypted
            ' before being quoted, so no plain-text name reaches the table.
            Dim stSQL As String = "INSERT INTO CB (" & _
            "Archived" & _
            ",IndexLineDGV" & _
            ",IdAccount" & _
            ",NameCB" & _
            ",DefferedDebit" & _
            ",FixedDay" & _
            ",DebitDay" & _
            ",PeriodOfConsideration" & _
            ",WorkingDayDebit" & _
            ") VALUES (" & _
            Get_BoolToSQL(stCB.bArchived) & _
            "," & _
            CStr(iLine) & _
            "," & _
            CStr(stCB.iIdAccount) & _
            ",'" & _
            oEncrypt.EncryptData(stCB.stNameDecrypted) & _
            "'," & _
            Get_BoolToSQL(stCB.bDefferedDebit) & _
            "," & _
            CStr(stCB.iFixedDay) & _
            "," & _
            CStr(stCB.iDebitDay) & _
            "," & _
            CStr(stCB.iPeriodOfConsideration) & _
            "," & _
            Get_BoolToSQL(stCB.bWorkingDayDebit) & _
            ")"
            strlSQL = stSQL
            ExecuteSQLNonQuery(strlSQL, oConnection)

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & System.Environment.NewLine & ex.StackTrace, "eyJQcm9qZWN0TmFtZSI6Ikdlc0ZpbmUiLCJDaGVja3N1bSI6InFhUG9VMGtQVzNBT3hGK0s4RTZIQlE9PSIsIkZvcm1OYW1lIjoiRl9BIiwiT2JmdXNjYXRlIjpmYWxzZX0=", MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Loads the selected row into a CardDebit, decrypting the name, and opens DebitRuleForm in
    ''' Modify mode. If the dialog leaves a non-negative line index, it writes the fields back to
    ''' the same row and queues a ModifyCB entry. Nothing happens when no row is selected.
    ''' </summary>
    Private Sub ModifyCardDebit()
        Try
            Dim iLine As Integer
            Dim oRow As DataRow = DGV_Get_DataRowSelected(DGV_CB, "CB", iLine)
            If oRow IsNot Nothing Then
                ' _isBusy stays False while the dialog is open. It is set back to True on the
                ' normal path and in the catch block, but it is left untouched when no row is
                ' selected.
                Me._isBusy = False
                Dim stCB As CardDebit = Nothing
                Dim oEncrypt As New EncryptData(Get_StringId(), Get_StringId(_accountId))
                stCB.iIdCB = oRow.Item("IdCB")
                stCB.iIdAccount = oRow.Item("IdAccount")
                stCB.stNameDecrypted = oEncrypt.DecryptData(oRow.Item("NameCB").ToString)
                stCB.bWorkingDayDebit = oRow.Item("WorkingDayDebit")
                stCB.iPeriodOfConsideration = oRow.Item("PeriodOfConsideration")
                stCB.bDefferedDebit = oRow.Item("DefferedDebit")
                stCB.iFixedDay = oRow.Item("FixedDay")
                stCB.iDebitDay = oRow.Item("DebitDay")
                stCB.bArchived = oRow.Item("Archived")
                ' The grid line is stored in the structure, and the same field read after the
                ' dialog decides whether to apply the edit.
                stCB.iIndexLineDGV = iLine
                ' The old name is kept so that pending entries created under it can be renamed
                ' below.
                Dim stNameCBOld As String = stCB.stNameDecrypted
                Dim oF_CB As New DebitRuleForm()
                oF_CB.eFormType = BddMod.FormType.Modify
                oF_CB.oHandleParent = Handle
                oF_CB.Modify(stCB)
                Application.DoEvents()
                If stCB.iIndexLineDGV >= 0 Then
                    Dim iRowFirstDisplayed As Integer = DGV_CB.FirstDisplayedScrollingRowIndex
                    ' BeginEdit and EndEdit group the field writes, and AcceptChanges then clears
                    ' the row state, so the grid shows the edit without the dataset tracking it.
                    oRow.BeginEdit()
                    oRow("Archived") = stCB.bArchived
                    oRow("IndexLineDGV") = stCB.iIndexLineDGV
                    oRow("IdAccount") = stCB.iIdAccount
                    oRow("NameCB") = oEncrypt.EncryptData(stCB.stNameDecrypted)
                    oRow("DefferedDebit") = stCB.bDefferedDebit
                    oRow("FixedDay") = stCB.iFixedDay
                    oRow("DebitDay") = stCB.iDebitDay
                    oRow("PeriodOfConsideration") = stCB.iPeriodOfConsideration
                    oRow("WorkingDayDebit") = stCB.bWorkingDayDebit
                    oRow.EndEdit()
                    oRow.AcceptChanges()

                    ' Only the edited line is repainted; the row count is unchanged, so no rebuild
                    ' is needed.
                    DGV_CB.InvalidateRow(stCB.iIndexLineDGV)

                    ' Pending entries are matched by decrypted name. Each entry is copied, changed
                    ' and written back by index, because the list holds structure copies. For
                    ' example, a pending AddCB for "Visa" becomes "Visa Pro" when the card is
                    ' renamed to "Visa Pro".
                    If stNameCBOld <> stCB.stNameDecrypted Then
                        For iLineLoopUpdate As Integer = 0 To _pendingAccountUpdates.Count - 1
                            Dim strCBUpdate As CardDebitUpdate = _pendingAccountUpdates(iLineLoopUpdate)
                            If strCBUpdate.strCB.stNameDecrypted = stNameCBOld Then
                                strCBUpdate.strCB.stNameDecrypted = stCB.stNameDecrypted
                                _pendingAccountUpdates(iLineLoopUpdate) = strCBUpdate
                            End If
                        Next
                    End If

                    Dim oAddDelete As BddMod.CardDebitUpdate
                    oAddDelete.strCB = stCB
                    oAddDelete.UpdateKind = BddMod.UpdateType.ModifyCB
                    ' The ModifyCB entry is queued after the rename loop, so it does not rename
                    ' itself and all earlier entries already carry the new name.
                    _pendingAccountUpdates.Add(oAddDelete)

                End If
                _isBusy = True
            End If

        Catch ex As Exception
            _isBusy = True
            oMsg.ShowDialog(ex.Message & System.Environment.NewLine & ex.StackTrace, "eyJQcm9qZWN0TmFtZSI6Ikdlc0ZpbmUiLCJDaGVja3N1bSI6InFhUG9VMGtQVzNBT3hGK0s4RTZIQlE9PSIsIkZvcm1OYW1lIjoiRl9BIiwiT2JmdXNjYXRlIjpmYWxzZX0=", MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub
    ''' <summary>
    ''' Updates one card by IdCB. IndexLineDGV and IdAccount are not in the SET list, so the card's
    ''' position and owner stay as they are.
    ''' </summary>
    Private Sub UpdateCardDebitRecord(ByVal stCB As CardDebit)
        Try
            Dim oEncrypt As EncryptData = New EncryptData(Get_StringId(), Get_StringId(stCB.iIdAccount))
            Dim stSQL As String = "UPDATE CB SET " & _
            "Archived = " & Get_BoolToSQL(stCB.bArchived) & _
            ",NameCB = '" & oEncrypt.EncryptData(stCB.stNameDecrypted) & _
            "',DefferedDebit = " & Get_BoolToSQL(stCB.bDefferedDebit) & _
            ",FixedDay = " & CStr(stCB.iFixedDay) & _
            ",DebitDay = " & CStr(stCB.iDebitDay) & _
            ",PeriodOfConsideration = " & CStr(stCB.iPeriodOfConsideration) & _
            ",WorkingDayDebit = " & Get_BoolToSQL(stCB.bWorkingDayDebit) & _
            " WHERE IdCB = " & CStr(stCB.iIdCB)
            Dim strlSQL As String = stSQL
            ExecuteSQLNonQuery(strlSQL, oConnection)
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & System.Environment.NewLine & ex.StackTrace, "eyJQcm9qZWN0TmFtZSI6Ikdlc0ZpbmUiLCJDaGVja3N1bSI6InFhUG9VMGtQVzNBT3hGK0s4RTZIQlE9PSIsIkZvcm1OYW1lIjoiRl9BIiwiT2JmdXNjYXRlIjpmYWxzZX0=", MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub
    ''' <summary>
    ''' Asks for confirmation using the selected card's name in upper case, with No as the default
    ''' button. It then refuses the deletion if the card appears in the CBAddOrDelete data;
    ''' otherwise it removes the row and queues a DeleteCB entry.
    ''' </summary>
    Private Sub DeleteCardDebit()
        Try
            Dim iLine As Integer
            Dim oRow As DataRow = DGV_Get_DataRowSelected(DGV_CB, "CB", iLine)
            If oRow IsNot Nothing Then
                Me._isBusy = False
                If oMsg.ShowDialog(String.Format(oRM.GetString("Message_21"), DGV_CB.Rows(iLine).Cells(DGV_CB_f_d.Name).Value.ToString.ToUpper) & System.Environment.NewLine & System.Environment.NewLine & oRM.GetString("Message_22"), oRM.GetString("Message_7"), MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                    Dim oRowFound As DataRow()
                    Dim stTableName As String = "CBAddOrDelete"
                    ' The lookup table is loaded under the name "AddOrDelete" and removed right
                    ' after the Select, so the next call can load it again under the same name.
                    LoadTableBddInTableDts("AddOrDelete", stTableName, oConnection, oDataSetMain)
                    oRowFound = oDataSetMain.Tables("AddOrDelete").Select("IdCB = " & CInt(oRow.Item("IdCB")))
                    oDataSetMain.Tables.Remove("AddOrDelete")
                    ' Any matching IdCB blocks the deletion and shows an error message instead;
                    ' the table and grid are left unchanged.
                    If oRowFound.Length = 0 Then
                        Dim oEncrypt As EncryptData = New EncryptData(Get_StringId(), Get_StringId(_accountId))
                        Dim stCB As CardDebit
                        stCB.iIdCB = oRow.Item("IdCB")
                        stCB.iIdAccount = oRow.Item("IdAccount")
                        stCB.stNameDecrypted = oEncrypt.DecryptData(oRow.Item("NameCB").ToString)
                        stCB.bDefferedDebit = oRow.Item("DefferedDebit")
                        stCB.iFixedDay = oRow.Item("FixedDay")
                        stCB.iDebitDay = oRow.Item("DebitDay")
                        stCB.bWorkingDayDebit = oRow.Item("WorkingDayDebit")
                        stCB.iPeriodOfConsideration = oRow.Item("PeriodOfConsideration")
                        stCB.bArchived = oRow.Item("Archived")
                        ' The structure is filled before the row is deleted, because the row's
                        ' values cannot be read once it is removed.
                        stCB.iIndexLineDGV = iLine
                        ' Delete followed by AcceptChanges removes the row from the table for
                        ' good, so every row below it moves up one index before the grid is
                        ' rebuilt.
                        oDataSetMain.Tables("CB").Rows(iLine).Delete()
                        oDataSetMain.Tables("CB").AcceptChanges()
                        DGV_CB.RowCount = 0
                        DGV_CB.RowCount = oDataSetMain.Tables("CB").Rows.Count
                        Dim oAddDelete As BddMod.CardDebitUpdate
                        oAddDelete.strCB = stCB
                        oAddDelete.UpdateKind = BddMod.UpdateType.DeleteCB
                        _pendingAccountUpdates.Add(oAddDelete)
                        ' The first displayed cell is deselected so that no row appears selected
                        ' after the rebuild.
                        If DGV_CB.FirstDisplayedCell IsNot Nothing Then DGV_CB.FirstDisplayedCell.Selected = False
                    Else
                        oMsg.ShowDialog(oRM.GetString("Message_247") & System.Environment.NewLine & System.Environment.NewLine & oRM.GetString("Message_8"), oRM.GetString("Message_7"), MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End If
                End If
                _isBusy = True
            End If
        Catch ex As Exception
            _isBusy = True
            oMsg.ShowDialog(ex.Message & System.Environment.NewLine & ex.StackTrace, "eyJQcm9qZWN0TmFtZSI6Ikdlc0ZpbmUiLCJDaGVja3N1bSI6InFhUG9VMGtQVzNBT3hGK0s4RTZIQlE9PSIsIkZvcm1OYW1lIjoiRl9BIiwiT2JmdXNjYXRlIjpmYWxzZX0=", MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub
    ''' <summary>
    ''' Deletes the card's HistoricaleSheet rows first and then the CB row. The CB delete uses a
    ''' parameter while the history delete concatenates the id. The account's cards are then
    ''' reloaded in IndexLineDGV order and passed to Set_SortDelete.
    ''' </summary>
    Private Sub DeleteCardDebitRecord(ByVal iIdCB As Integer, ByVal iIdAccount As Integer)
        Try
            ' Dependent history rows are removed before the card itself, so none is left referring
            ' to a card that no longer exists.
            Dim strSQL As String = "DELETE FROM HistoricaleSheet WHERE IdCB = " & CStr(iIdCB)
            Dim strlSQL As String = strSQL
            ExecuteSQLNonQuery(strlSQL, oConnection)
            Dim oParameters As New ParametersSQL
            oParameters.Add("@IdCB", iIdCB, DbType.Int32)
            ExecuteSQLNonQuery("DELETE FROM CB WHERE IdCB = @IdCB", oConnection, True, True, False, oParameters)
            'Mettre à jour la table CB
            strSQL = "SELECT * FROM CB WHERE IdAccount = " & CStr(iIdAccount) & " ORDER BY IndexLineDGV ASC"
            ' Reloading before sorting gives Set_SortDelete the account's current rows, without
            ' the deleted card, in ascending line order.
            LoadTableBddInTableDts("CB", strSQL, oConnection, oDataSetMain)
            'Trier
            Set_SortDelete("IndexLineDGV", iIdAccount, "IdAccount", "CB", "CB")
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & System.Environment.NewLine & ex.StackTrace, "eyJQcm9qZWN0TmFtZSI6Ikdlc0ZpbmUiLCJDaGVja3N1bSI6InFhUG9VMGtQVzNBT3hGK0s4RTZIQlE9PSIsIkZvcm1OYW1lIjoiRl9BIiwiT2JmdXNjYXRlIjpmYWxzZX0=", MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try

    End Sub
    ''' <summary>
    ''' Moves the selected card to the first line through ReadCbRowAndReposition with target 0 and
    ''' queues the returned structure as FirstCB. It then selects row 0 and scrolls to it if it is
    ''' hidden. Nothing happens when the card is already first or no row is selected.
    ''' </summary>
    Private Sub MoveCardDebitToTop()
        Try
            Dim iLine As Integer
            Dim oRow As DataRow = DGV_Get_DataRowSelected(DGV_CB, "CB", iLine)
            'Dérouler vers le haut
            If oRow IsNot Nothing AndAlso iLine > 0 Then
                Dim iLineSelected As BddMod.CardDebitUpdate
                iLineSelected.strCB = ReadCbRowAndReposition(oRow.Item("IdCB"), iLine, 0)
                iLineSelected.UpdateKind = BddMod.UpdateType.FirstCB
                _pendingAccountUpdates.Add(iLineSelected)
                ' MultiSelect is switched off and back on just before the target row is selected.
                DGV_CB.MultiSelect = False
                DGV_CB.MultiSelect = True
                DGV_CB.Rows(0).Selected = True
                ' Row 0 is scrolled into view by making it the first displayed row.
                If DGV_CB.Rows(0).Displayed = False AndAlso DGV_CB.Rows.Count > 0 Then
                    DGV_CB.FirstDisplayedScrollingRowIndex = DGV_CB.Rows(0).Index
                End If
            End If
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & System.Environment.NewLine & ex.StackTrace, "eyJQcm9qZWN0TmFtZSI6Ikdlc0ZpbmUiLCJDaGVja3N1bSI6InFhUG9VMGtQVzNBT3hGK0s4RTZIQlE9PSIsIkZvcm1OYW1lIjoiRl9BIiwiT2JmdXNjYXRlIjpmYWxzZX0=", MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try

    End Sub
    ''' <summary>
    ''' Reloads the account's cards in line order and has Set_SortFirst move the card with the given
    ''' IdCB to the front.
    ''' </summary>
    Private Sub ReloadSortedFirst(ByVal iIdCB As Integer, ByVal iIdAccount As Integer)
        Try
            Dim strSQL As String = "SELECT * FROM CB WHERE IdAccount = " & CStr(iIdAccount) & " ORDER BY IndexLineDGV ASC"
            LoadTableBddInTableDts("CB", strSQL, oConnection, oDataSetMain)
            'Mettre en avant
            Set_SortFirst(iIdCB, "IdCB", iIdAccount, "IdAccount", "IndexLineDGV", "CB", "CB")
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & System.Environment.NewLine & ex.StackTrace, "eyJQcm9qZWN0TmFtZSI6Ikdlc0ZpbmUiLCJDaGVja3N1bSI6InFhUG9VMGtQVzNBT3hGK0s4RTZIQlE9PSIsIkZvcm1OYW1lIjoiRl9BIiwiT2JmdXNjYXRlIjpmYWxzZX0=", MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try

    End Sub
    Private Sub MoveCardDebitUp()
        Try
            Dim iLine As Integer
            Dim oRow As DataRow = DGV_Get_DataRowSelected(DGV_CB, "CB", iLine)
            If oRow IsNot Nothing AndAlso iLine > 0 Then
                Dim iLineSelected As BddMod.CardDebitUpdate
                iLineSelected.strCB = ReadCbRowAndReposition(oRow.Item("IdCB"), iLine, iLine - 1)
                iLineSelected.UpdateKind = BddMod.UpdateType.UpCB
                _pendingAccountUpdates.Add(iLineSelected)
                DGV_CB.MultiSelect = False
                DGV_CB.MultiSelect = True
                DGV_CB.Rows(iLine - 1).Selected = True
                If DGV_CB.Rows(iLine - 1).Displayed = False AndAlso DGV_CB.Rows.Count > 0 Then
                    DGV_CB.FirstDisplayedScrollingRowIndex = DGV_CB.Rows(iLine - 1).Index
                End If
            End If
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & System.Environment.NewLine & ex.StackTrace, "eyJQcm9qZWN0TmFtZSI6Ikdlc0ZpbmUiLCJDaGVja3N1bSI6InFhUG9VMGtQVzNBT3hGK0s4RTZIQlE9PSIsIkZvcm1OYW1lIjoiRl9BIiwiT2JmdXNjYXRlIjpmYWxzZX0=", MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub
    ''' <summary>
    ''' Reloads the account's cards in line order and has Set_SortUp move the card with the given
    ''' IdCB up one place.
    ''' </summary>
    Private Sub ReloadSortedUp(ByVal iIdCB As Integer, ByVal iIdAccount As Integer)
        Try
            Dim strSQL As String = "SELECT * FROM CB WHERE IdAccount = " & CStr(iIdAccount) & " ORDER BY IndexLineDGV ASC"
            LoadTableBddInTableDts("CB", strSQL, oConnection, oDataSetMain)
            'Monter d'un cran
            Set_SortUp(iIdCB, "IdCB", iIdAccount, "IdAccount", "IndexLineDGV", "CB", "CB")
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & System.Environment.NewLine & ex.StackTrace, "eyJQcm9qZWN0TmFtZSI6Ikdlc0ZpbmUiLCJDaGVja3N1bSI6InFhUG9VMGtQVzNBT3hGK0s4RTZIQlE9PSIsIkZvcm1OYW1lIjoiRl9BIiwiT2JmdXNjYXRlIjpmYWxzZX0=", MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub
    Private Sub MoveCardDebitDown()
        Try
            Dim iLine As Integer
            Dim oRow As DataRow = DGV_Get_DataRowSelected(DGV_CB, "CB", iLine)
            'Descendre d'un cran
            If oRow IsNot Nothing AndAlso iLine < DGV_CB.RowCount - 1 Then
                Dim iLineSelected As BddMod.CardDebitUpdate
                iLineSelected.strCB = ReadCbRowAndReposition(oRow.Item("IdCB"), iLine, iLine + 2)
                iLineSelected.UpdateKind = BddMod.UpdateType.DownCB
                _pendingAccountUpdates.Add(iLineSelected)
                DGV_CB.MultiSelect = False
                DGV_CB.MultiSelect = True
                DGV_CB.Rows(iLine + 1).Selected = True
                ' Scrolling is needed only when the target row is hidden; Math.Max keeps the
                ' subtraction from using a zero visible-row count.
                If DGV_CB.Rows(iLine + 1).Displayed = False AndAlso DGV_CB.Rows.Count > 0 Then
                    ' Scrolls so the moved row is the last fully shown one. For example, with row 12
                    ' and 10 fully shown rows, the first displayed row becomes 12 - 10 + 1 = 3.
                    DGV_CB.FirstDisplayedScrollingRowIndex = DGV_CB.Rows(iLine + 1).Index - Math.Max(DGV_CB.DisplayedRowCount(False), 1) + 1
                End If
            End If
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & System.Environment.NewLine & ex.StackTrace, "eyJQcm9qZWN0TmFtZSI6Ikdlc0ZpbmUiLCJDaGVja3N1bSI6InFhUG9VMGtQVzNBT3hGK0s4RTZIQlE9PSIsIkZvcm1OYW1lIjoiRl9BIiwiT2JmdXNjYXRlIjpmYWxzZX0=", MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub
    End Class
