' Handles the list actions of the account selection form: moving card debits in the dataset,
' adding, editing and deleting checkbooks, and adding or removing holders in the holder tree.
' Button, context-menu and grid events are thin handlers that forward to worker methods, and a
' button and its matching menu entry call the same method. Each change is applied to the grid or
' tree at once and is also recorded as an entry in _pendingAccountUpdates, _checkBookUpdates or
' _holderList. The shared _isBusy flag ties the checkbook dialogs to the selection-refresh
' handlers: it is False while a dialog runs, so those handlers stop resetting the grid selection.
' Try blocks report errors through oMsg with message and stack trace, while ReadCbRowAndReposition
' rethrows to its caller.
Imports System.IO
Imports PluginUIInterface
Imports GesFineBdd.BddMod

Partial Public Class SelectAccountForm
    Inherits Form

    ''' <summary>
    ''' Reloads the account's table into oDataSetMain through oConnection, then hands the row index
    ''' and account id to Set_SortDown. Any failure, whether from the load or from the sort, is
    ''' shown with its stack trace and is not thrown.
    ''' </summary>
    Private Sub ReloadAndSortDown(ByVal rowIndex As Integer, ByVal accountId As Integer)
        ' Chargement avec tri du sens
        Try
            ' accountId is an Integer, so only its digits are concatenated into the query text.
            Dim query As String = StringLookup.ao(1398017079) & accountId & StringLookup.ao(1398022844)
            LoadTableBddInTableDts(StringLookup.ao(1398017223), query, oConnection, oDataSetMain, Nothing)
            ' The arguments match the Set_SortLast call in ReloadAndSortLast, plus two trailing
            ' zeros.
            Set_SortDown(rowIndex, StringLookup.ao(1398021389), accountId, StringLookup.ao(1398018701), StringLookup.ao(1398018693), StringLookup.ao(1398018742), _
            StringLookup.ao(1398017223), True, True, 0, 0)
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, StringLookup.ao(1398029793), _
            MessageBoxButtons.OK, _
            MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Moves the selected card debit to the end of the list. The dataset row is moved, an
    ''' Update_Order entry holding the record's grid values is queued in _pendingAccountUpdates, and
    ''' the last row is selected and scrolled into view. With no selection, or when the selection is
    ''' already the last row, nothing changes and nothing is queued.
    ''' </summary>
    Private Sub MoveCardDebitToBottom()
        Try
            Dim rowIndex As Integer
            ' rowIndex receives the selected row's position and is used both as the grid row and
            ' as the dataset row position.
            Dim selectedRow As Data.DataRow = DGV_Get_DataRowSelected(DGV_CB, StringLookup.ao(1398022886), rowIndex)
            If Not selectedRow Is Nothing Then
                If rowIndex <> DGV_CB.Rows.Count - 1 Then
                    Dim cardDebitUpdate As New CardDebitUpdate
                    ' The new position is the table's row count, read before the move, which
                    ' places the record after every existing row. Example: with 5 rows and row 2
                    ' selected, newPosition is 5 and the table ends in the order 0, 1, 3, 4, 2.
                    cardDebitUpdate.strCB = ReadCbRowAndReposition(CInt(selectedRow(StringLookup.ao(1398021389))), rowIndex, oDataSetMain.Tables(StringLookup.ao(1398022886)).Rows.Count)
                    cardDebitUpdate.UpdateKind = UpdateType.Update_Order
                    _pendingAccountUpdates.Add(cardDebitUpdate)
                    ' Changing MultiSelect clears the grid selection, so toggling it off and on
                    ' leaves only the row selected on the next line.
                    DGV_CB.MultiSelect = False
                    DGV_CB.MultiSelect = True
                    DGV_CB.Rows(DGV_CB.RowCount - 1).Selected = True
                    If DGV_CB.Rows(DGV_CB.RowCount - 1).Displayed = False AndAlso _
                    DGV_CB.Rows.Count > 0 Then
                        ' Scrolls so the last row comes into view. Example: with 30 rows and 10
                        ' fully shown, the first shown row becomes 29 - 10 + 1 = 20.
                        DGV_CB.FirstDisplayedScrollingRowIndex = _
                        DGV_CB.Rows(DGV_CB.RowCount - 1).Index - Math.Max(DGV_CB.DisplayedRowCount(False), 1) + 1
                    End If
                End If
            End If
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, StringLookup.ao(1398029793), MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Performs the same reload as ReloadAndSortDown, then calls Set_SortLast instead of
    ''' Set_SortDown. Errors are shown, not thrown.
    ''' </summary>
    Private Sub ReloadAndSortLast(ByVal rowIndex As Integer, ByVal accountId As Integer)
        ' Chargement avec tri du sens
        Try
            Dim query As String = StringLookup.ao(1398017079) & accountId & StringLookup.ao(1398022844)
            LoadTableBddInTableDts(StringLookup.ao(1398017223), query, oConnection, oDataSetMain, Nothing)
            Set_SortLast(rowIndex, StringLookup.ao(1398021389), accountId, StringLookup.ao(1398018701), StringLookup.ao(1398018693), StringLookup.ao(1398018742), _
            StringLookup.ao(1398017223), True, True)
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, StringLookup.ao(1398029793), _
            MessageBoxButtons.OK, _
            MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Builds a CardDebit from the grid cells at rowIndex and moves the matching dataset row to
    ''' newPosition. It assumes that the grid row and the table row at rowIndex hold the same
    ''' record. The cells are read before the move because afterwards that index holds another
    ''' record.
    ''' </summary>
    Private Function ReadCbRowAndReposition(ByVal cbId As Integer, _
                          ByVal rowIndex As Integer, _
                          ByVal newPosition As Integer) As CardDebit
        Try
            Dim cardDebitData As CardDebit
            ' Mise a jour du dataset 
            cardDebitData.iIdCB = cbId
            ' The account id comes from the form's _accountId, not from the grid.
            cardDebitData.iIdAccount = _accountId
            cardDebitData.stNameDecrypted = DGV_CB.Rows(rowIndex).Cells(DGV_CB_f_d.Index).Value.ToString
            cardDebitData.bDefferedDebit = CBool(DGV_CB.Rows(rowIndex).Cells(DGV_CB_f_k.Index).Value)
            cardDebitData.iDebitDay = CInt(DGV_CB.Rows(rowIndex).Cells(DGV_CB_f_dd.Index).Value)
            cardDebitData.iFixedDay = CInt(DGV_CB.Rows(rowIndex).Cells(DGV_CB_f_df.Index).Value)
            cardDebitData.bWorkingDayDebit = CBool(DGV_CB.Rows(rowIndex).Cells(DGV_CB_f_dwd.Index).Value)
            cardDebitData.iPeriodOfConsideration = CInt(DGV_CB.Rows(rowIndex).Cells(DGV_CB_f_et.Index).Value)
            cardDebitData.bArchived = CBool(DGV_CB.Rows(rowIndex).Cells(DGV_CB_a.Index).Value)
            ' iIndexLineDGV keeps the index from before the move, not newPosition.
            cardDebitData.iIndexLineDGV = rowIndex
            ' The values are copied first because a deleted DataRow can no longer be read through
            ' its current version.
            Dim itemValues As Object() = oDataSetMain.Tables(StringLookup.ao(1398022886)).Rows(rowIndex).ItemArray
            ' Delete removes a newly added row at once, but only marks an existing row as deleted
            ' until AcceptChanges runs.
            oDataSetMain.Tables(StringLookup.ao(1398022886)).Rows(rowIndex).Delete()
            Dim newRow As Data.DataRow = oDataSetMain.Tables(StringLookup.ao(1398022886)).NewRow()
            newRow.ItemArray = itemValues
            ' InsertAt appends the row when the position is at or beyond the row count.
            oDataSetMain.Tables(StringLookup.ao(1398022886)).Rows.InsertAt(newRow, newPosition)
            ' AcceptChanges drops the row marked deleted and marks the copy unchanged, so the move
            ' leaves no pending changes in the DataTable. The reorder is carried by the returned
            ' CardDebit instead.
            oDataSetMain.Tables(StringLookup.ao(1398022886)).AcceptChanges()
            ' Forces the grid to repaint with the new row order.
            DGV_CB.Invalidate()

            Return cardDebitData
        Catch ex As Exception
            ' The exception is passed on to the caller, which shows the message, so no CardDebit
            ' value is returned.
            Throw
        End Try
    End Function

    ''' <summary>
    ''' This handler and the button and menu handlers below it only forward to worker methods, so an
    ''' action behaves the same from the toolbar and from the context menu.
    ''' </summary>
    Private Sub OnCardDebitModifyClicked(ByVal sender As Object, ByVal e As System.EventArgs)
        ModifyCardDebit()
    End Sub

    Private Sub OnCardDebitAddClicked(ByVal sender As Object, ByVal e As System.EventArgs)
        AddCardDebit()
    End Sub

    Private Sub OnMoveUpClicked(ByVal sender As System.Object, ByVal e As System.EventArgs)
        MoveCardDebitUp()
    End Sub

    Private Sub OnMoveDownClicked(ByVal sender As System.Object, ByVal e As System.EventArgs)
        MoveCardDebitDown()
    End Sub

    Private Sub OnCardDebitGridRightMouse(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        DGV_SelectMouseRight(DGV_CB, e) ' Selection de la cellule sur laquelle le click droit est active
    End Sub


    ''' <summary>
    ''' A click on a checkbox cell in DGV_CB_a or DGV_CB_f_k commits the edit at once, so the cell
    ''' holds the new value without waiting to lose focus. Header clicks have RowIndex -1 and are
    ''' ignored.
    ''' </summary>
    Private Sub EndEditOnCheckColumns(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs)
        If e.RowIndex >= 0 AndAlso _
        (e.ColumnIndex = DGV_CB_a.Index OrElse _
         e.ColumnIndex = DGV_CB_f_k.Index) Then
            DGV_CB.EndEdit()
        End If
    End Sub

    ''' <summary>
    ''' Resets the grid selection on each refresh while _isBusy is True. The reset is skipped while
    ''' _isBusy is False, which ModifyCheckBook and DeleteCheckBook set during their dialogs.
    ''' </summary>
    Private Sub OnSelectionRefreshed(ByVal sender As Object, ByVal e As System.EventArgs)
        If _isBusy = True Then
            DGV_CB.MultiSelect = False
            DGV_CB.MultiSelect = True
        End If
    End Sub

    Private Sub OnCardDebitModifyMenuClicked(ByVal sender As Object, ByVal e As System.EventArgs)
        ModifyCardDebit()
    End Sub

    Private Sub OnCardDebitAddMenuClicked(ByVal sender As Object, ByVal e As System.EventArgs)
        AddCardDebit()
    End Sub

    Private Sub OnCardDebitDeleteMenuClicked(ByVal sender As System.Object, ByVal e As System.EventArgs)
        DeleteCardDebit()
    End Sub

    Private Sub OnMoveToTopMenuClicked(ByVal sender As System.Object, ByVal e As System.EventArgs)
        MoveCardDebitToTop()
    End Sub


    Private Sub OnMoveUpMenuClicked(ByVal sender As System.Object, ByVal e As System.EventArgs)
        MoveCardDebitUp()
    End Sub

    Private Sub OnMoveDownMenuClicked(ByVal sender As System.Object, ByVal e As System.EventArgs)
        MoveCardDebitDown()
    End Sub

    Private Sub OnMoveToBottomMenuClicked(ByVal sender As System.Object, ByVal e As System.EventArgs)
        MoveCardDebitToBottom()
    End Sub

    Private Sub ProcessEventsOnDropDownClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripDropDownClosedEventArgs)
        Application.DoEvents() ' Nécessaire sinon les event en reentrance marchent pas fort
    End Sub

    ''' <summary>
    ''' Opens CheckBookForm in add mode. The new checkbook is shown and recorded only when the
    ''' dialog leaves UpdateKind as Insert_Line, so any other outcome changes nothing.
    ''' </summary>
    Private Sub AddCheckBook()
        ' Menu clic droit ajout CH
        Try
            Dim checkBookUpdate As New CheckBookUpd
            Dim checkBookDialog As New CheckBookForm
            checkBookDialog.eFormType = FormType.Add
            checkBookDialog.oHandleParent = Me.Handle
            checkBookDialog.Add(checkBookUpdate, DGV_CheckBook)
            Application.DoEvents() ' Nécessaire car updateform
            If checkBookUpdate.UpdateKind = UpdateType.Insert_Line Then
                Dim newRow As New DataGridViewRow
                newRow.CreateCells(DGV_CheckBook)
                FillCheckBookRow(newRow, checkBookUpdate.strCheckBook)
                ' New checkbooks go to the top of the grid, at index 0.
                DGV_CheckBook.Rows.Insert(0, newRow)
                ' Nothing is passed as the previous checkbook because an insert has no earlier
                ' value.
                Set_ArrayUpdateCheckBook(_checkBookUpdates, checkBookUpdate, Nothing)
                DGV_CheckBook.MultiSelect = False
                DGV_CheckBook.MultiSelect = True
            End If
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & _
            ex.StackTrace, StringLookup.ao(1398029793), MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Edits the checkbook stored in the selected row's Tag. When the dialog reports Update_Line,
    ''' the row is refreshed and the update is recorded together with oldCheckBook.
    ''' </summary>
    Private Sub ModifyCheckBook()
        Try
            Dim rowIndex As Integer
            Dim rowTag As Object = DGV_Get_TagRowSelected(DGV_CheckBook, rowIndex)
            If Not rowTag Is Nothing Then
                ' _isBusy stays False while the dialog runs, so OnCheckBookSelectionRefreshed does
                ' not reset the selection. It is set back to True on both the normal path and the
                ' error path.
                _isBusy = False
                Dim selectedCheckBook As CheckBook = CType(rowTag, CheckBook)
                Dim oldCheckBook As CheckBook = selectedCheckBook
                Dim checkBookUpdate As New CheckBookUpd
                checkBookUpdate.strCheckBook = selectedCheckBook
                Dim checkBookDialog As New CheckBookForm
                checkBookDialog.eFormType = FormType.Modify
                checkBookDialog.oHandleParent = Me.Handle
                checkBookDialog.Modify(checkBookUpdate, DGV_CheckBook)
                Application.DoEvents() ' Nécessaire car updateform
                If checkBookUpdate.UpdateKind = UpdateType.Update_Line Then
                    ' The row at rowIndex is rewritten in place, so its position in the grid does
                    ' not change.
                    FillCheckBookRow(DGV_CheckBook.Rows(rowIndex), checkBookUpdate.strCheckBook)
                    Set_ArrayUpdateCheckBook(_checkBookUpdates, checkBookUpdate, oldCheckBook)
                End If
                _isBusy = True
            End If
        Catch ex As Exception
            _isBusy = True
            oMsg.ShowDialog(ex.Message & Environment.NewLine & _
            ex.StackTrace, StringLookup.ao(1398029793), MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Asks for confirmation with No as the default button. On Yes, the grid row is removed at once
    ''' and a Delete_Order update is recorded; on No, nothing changes apart from the _isBusy toggle.
    ''' </summary>
    Private Sub DeleteCheckBook()
        Try
            Dim rowIndex As Integer
            Dim rowTag As Object = DGV_Get_TagRowSelected(DGV_CheckBook, rowIndex)
            If Not rowTag Is Nothing Then
                _isBusy = False
                If oMsg.ShowDialog(oRM.GetString(StringLookup.ao(1398017266)), oRM.GetString(StringLookup.ao(1398017259)), _
                    MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, _
                    MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                    Dim selectedCheckBook As CheckBook = CType(rowTag, CheckBook)
                    Dim oldCheckBook As CheckBook = selectedCheckBook
                    Dim checkBookUpdate As New CheckBookUpd
                    checkBookUpdate.strCheckBook = selectedCheckBook
                    checkBookUpdate.UpdateKind = UpdateType.Delete_Order
                    DGV_CheckBook.Rows.RemoveAt(rowIndex)
                    Set_ArrayUpdateCheckBook(_checkBookUpdates, checkBookUpdate, oldCheckBook)
                End If
                _isBusy = True
            End If
        Catch ex As Exception
            _isBusy = True
            oMsg.ShowDialog(ex.Message & Environment.NewLine & _
            ex.StackTrace, StringLookup.ao(1398029793), MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    Private Sub OnCheckBookEditClicked(ByVal sender As Object, ByVal e As System.EventArgs)
        ModifyCheckBook()
    End Sub

    Private Sub OnCheckBookAddClicked(ByVal sender As Object, ByVal e As System.EventArgs)
        AddCheckBook()
    End Sub

    Private Sub OnCheckBookGridRightMouse(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        DGV_SelectMouseRight(DGV_CheckBook, e) ' Selection de la cellule sur laquelle le click droit est active
    End Sub

    ''' <summary>
    ''' Commits at once in the same way as EndEditOnCheckColumns, for the single checkbox column
    ''' DGV_Cheque_a.
    ''' </summary>
    Private Sub EndEditOnCheckBookColumn(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs)
        If e.RowIndex >= 0 AndAlso e.ColumnIndex = DGV_Cheque_a.Index Then
            DGV_CheckBook.EndEdit()
        End If
    End Sub

    ''' <summary>
    ''' Mirrors OnSelectionRefreshed for the checkbook grid and is gated by the same _isBusy flag.
    ''' </summary>
    Private Sub OnCheckBookSelectionRefreshed(ByVal sender As Object, ByVal e As System.EventArgs)
        If _isBusy = True Then
            DGV_CheckBook.MultiSelect = False
            DGV_CheckBook.MultiSelect = True
        End If
    End Sub

    Private Sub OnCheckBookEditMenuClicked(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ModifyCheckBook()
    End Sub

    Private Sub OnCheckBookAddMenuClicked(ByVal sender As System.Object, ByVal e As System.EventArgs)
        AddCheckBook()
    End Sub

    Private Sub OnCheckBookDeleteMenuClicked(ByVal sender As System.Object, ByVal e As System.EventArgs)
        DeleteCheckBook()
    End Sub

    Private Sub ProcessCheckBookEventsOnDropDownClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripDropDownClosedEventArgs)
        Application.DoEvents() ' Nécessaire sinon les event en reentrance marchent pas fort
    End Sub

    ''' <summary>
    ''' Resets the selection of the grid whose tab page name matches the selected node: DGV_CB for
    ''' TP_CB and DGV_CheckBook for TP_Cheque. Other nodes change nothing. With no node selected,
    ''' SelectedNode is Nothing and the resulting exception is shown in the message box.
    ''' </summary>
    Private Sub OnTreeSelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            If TV_Account.SelectedNode.Name = TP_CB.Name Then
                DGV_CB.MultiSelect = False
                DGV_CB.MultiSelect = True
            End If
            If TV_Account.SelectedNode.Name = TP_Cheque.Name Then
                DGV_CheckBook.MultiSelect = False
                DGV_CheckBook.MultiSelect = True
            End If
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, StringLookup.ao(1398029793), _
            MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Lets the user pick a holder, adds it to TV_Holder and queues an Insert_Line entry in
    ''' _holderList. Nothing is added when the picker returns no item, and a holder whose name is
    ''' already shown only triggers an information message. The whole action is refused while
    ''' _isAccountFormOpen is True.
    ''' </summary>
    Private Sub OnAddHolderClicked(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Add
        Try
            If _isAccountFormOpen = False Then
                Dim pickedItem As Object = Nothing
                Dim pickerDialog As New AccountPickerDialog
                pickerDialog.oHandleParent = Me.Handle
                pickerDialog.Open(pickedItem)
                ' A pickedItem that is still Nothing after Open is treated as no choice.
                If Not pickedItem Is Nothing Then
                    Application.DoEvents()
                    Dim pickedHolder As Holder = CType(pickedItem, Holder)
                    Dim holderUpdate As New HolderAccountAssociateUpd
                    Dim newHolder As Holder = pickedHolder
                    ' Identfier si TreeView doit être créé car n'existe pas
                    Dim isNewNode As Boolean = True
                    ' Duplicates are detected by comparing each node's text with the holder's
                    ' decrypted name.
                    For Each node As TreeNode In TV_Holder.Nodes
                        If node.Text = newHolder.stNameDecrypted Then
                            isNewNode = False
                            Exit For
                        End If
                    Next
                    ' Creation TreeView pour le cas où il n'existe pas
                    If isNewNode = True Then
                        Dim insertIndex As Integer = 0
                        ' The insert index is that of the first node whose text sorts after the
                        ' new name, so the list stays ordered only if it already was. Example:
                        ' nodes Alice and Carol with the new name Bob give index 1, between them.
                        ' A name that sorts after every node gives Nodes.Count, so the node is
                        ' appended.
                        For Each node As TreeNode In TV_Holder.Nodes
                            If node.Text > newHolder.stNameDecrypted Then
                                Exit For
                            End If
                            insertIndex += 1
                        Next
                        ' The image key depends on the archived state and on whether an encrypted
                        ' password is set, giving four combinations. OnHolderNodeSelected picks
                        ' the same key for the selected image.
                        If newHolder.bArchived = True Then
                            If newHolder.stPassCrypted <> String.Empty Then
                                TV_Holder.Nodes.Insert(insertIndex, newHolder.stNameCrypted, newHolder.stNameDecrypted, StringLookup.ao(1398022018))
                            Else
                                TV_Holder.Nodes.Insert(insertIndex, newHolder.stNameCrypted, newHolder.stNameDecrypted, StringLookup.ao(1398022056))
                            End If
                        Else
                            If newHolder.stPassCrypted <> String.Empty Then
                                TV_Holder.Nodes.Insert(insertIndex, newHolder.stNameCrypted, newHolder.stNameDecrypted, StringLookup.ao(1398021747))
                            Else
                                TV_Holder.Nodes.Insert(insertIndex, newHolder.stNameCrypted, newHolder.stNameDecrypted, StringLookup.ao(1398021649))
                            End If
                        End If
                        ' The node is looked up again by its key, the encrypted name, to attach
                        ' the Holder as its Tag. OnRemoveHolderClicked and OnHolderNodeSelected
                        ' read that Tag back.
                        TV_Holder.Nodes(newHolder.stNameCrypted).Tag = newHolder
                        TV_Holder.SelectedNode = TV_Holder.Nodes(newHolder.stNameCrypted)
                        TV_Holder.SelectedNode.EnsureVisible()
                        holderUpdate.strHolder = newHolder
                        holderUpdate.strAccount = Nothing
                        holderUpdate.UpdateKind = UpdateType.Insert_Line
                        _holderList.Add(holderUpdate)
                    Else ' Doublon
                        oMsg.ShowDialog(String.Format(oRM.GetString(StringLookup.ao(1398017179)), TB_Account.Text.ToUpper, newHolder.stNameDecrypted.ToUpper), _
                        oRM.GetString(StringLookup.ao(1398025978)), MessageBoxButtons.OK, MessageBoxIcon.Information)
                    End If

                End If
            Else
                oMsg.ShowDialog(oRM.GetString(StringLookup.ao(1398017166)), oRM.GetString(StringLookup.ao(1398025978)), _
                    MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, StringLookup.ao(1398029793), MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Removes the selected holder from TV_Holder and queues a Delete_Order entry, but only after
    ''' several checks. Nothing happens without a selection, and the last remaining holder cannot be
    ''' removed. Removal is refused while Get_AccountFromAccountAssociated returns accounts for the
    ''' holder and this account. The user must then confirm, with No as the default button.
    ''' </summary>
    Private Sub OnRemoveHolderClicked(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Suppression
        Try
            If TV_Holder.SelectedNode Is Nothing Then
                ' Rien
            ElseIf TV_Holder.Nodes.Count <= 1 Then
                oMsg.ShowDialog(oRM.GetString(StringLookup.ao(1398018015)), oRM.GetString(StringLookup.ao(1398025978)), _
                MessageBoxButtons.OK, MessageBoxIcon.Error)
            Else
                Dim selectedHolder As Holder = CType(TV_Holder.SelectedNode.Tag, Holder)
                Dim associatedAccounts As AccountHolder() = Get_AccountFromAccountAssociated(selectedHolder.iIdHolder, _accountId)
                If Not associatedAccounts Is Nothing Then
                    ' Suppression interdite à cause des comptes associés
                    oMsg.ShowDialog(String.Format(oRM.GetString(StringLookup.ao(1398017189)), _
                    TB_Account.Text.ToUpper, associatedAccounts(0).stNameDecrypted.ToUpper), oRM.GetString(StringLookup.ao(1398025978)), _
                    MessageBoxButtons.OK, MessageBoxIcon.Error)
                Else
                    If oMsg.ShowDialog(String.Format(oRM.GetString(StringLookup.ao(1398017880)), TB_Account.Text.ToUpper, TV_Holder.SelectedNode.Text.ToUpper), _
                    oRM.GetString(StringLookup.ao(1398025978)), _
                    MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, _
                    MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                        Application.DoEvents()
                        ' The holder plugin's checked item is compared with the selected holder. A
                        ' holder without a password, or with the same encrypted password as the
                        ' checked one, is removed without a password prompt.
                        Dim holderPlugin As IPlugin = Get_Plugin(StringLookup.ao(1398017871), True)
                        Dim checkedName As String = Nothing
                        Dim checkedItem As Holder = CType(holderPlugin.ReturnCheckedItem(checkedName), Holder)
                        Dim checkedHolder As Holder = checkedItem
                        Dim isPasswordValid As Boolean = True
                        If selectedHolder.stPassCrypted <> String.Empty Then
                            If selectedHolder.stPassCrypted <> checkedHolder.stPassCrypted Then
                                ' Cryptage 
                                Run_SubStaticFromPlugin(Path.Combine(Path.Combine(My.Application.Info.DirectoryPath, StringLookup.ao(1398026050)), StringLookup.ao(1398026104)), _
                                StringLookup.ao(1398026001), _
                                StringLookup.ao(1398017888), _
                                New Object() {selectedHolder.stPassCrypted})

                                Run_SubStaticFromPlugin(Path.Combine(My.Application.Info.DirectoryPath, StringLookup.ao(1398026204)), _
                                StringLookup.ao(1398026190), _
                                StringLookup.ao(1398017794), _
                                New Object() {LoginType.Deconnexion, Me.Handle})

                                ' Decryptage
                                Dim stPassDecryptedUser As String = Run_FunctionStaticFromPlugin(Path.Combine(Path.Combine(My.Application.Info.DirectoryPath, StringLookup.ao(1398026050)), StringLookup.ao(1398026104)), _
                                StringLookup.ao(1398026001), _
                                StringLookup.ao(1398017853), Nothing).ToString
                                ' Test si c'est le bon mot de passe 
                                If stPassDecryptedUser = String.Empty Then
                                    ' Errreur, password incorrect
                                    isPasswordValid = False
                                End If
                            End If
                        End If
                        If isPasswordValid = True Then
                            TV_Holder.SelectedNode.Remove()
                            Dim holderUpdate As New HolderAccountAssociateUpd
                            holderUpdate.strHolder = selectedHolder
                            holderUpdate.strAccount = Nothing
                            holderUpdate.UpdateKind = UpdateType.Delete_Order
                            _holderList.Add(holderUpdate)
                        End If
                    End If
                End If
            End If

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, StringLookup.ao(1398029793), _
            MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' On each selection, passes the selected holder's encrypted name to a static plugin method. It
    ''' then sets the node's selected image to the key that OnAddHolderClicked gives the node's
    ''' normal image, so selecting a node keeps its icon. The node's Tag must hold a Holder, and a
    ''' failed cast is shown in the message box.
    ''' </summary>
    Private Sub OnHolderNodeSelected(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs)
        Try
            Dim selectedHolder As Holder = CType(e.Node.Tag, Holder)
            Run_SubStaticFromPlugin(Path.Combine(Path.Combine(My.Application.Info.DirectoryPath, StringLookup.ao(1398026050)), StringLookup.ao(1398026104)), _
            StringLookup.ao(1398026001), _
            StringLookup.ao(1398018034), _
            New Object() {selectedHolder.stNameCrypted})
            If selectedHolder.bArchived = True Then
                If selectedHolder.stPassCrypted = String.Empty Then
                    e.Node.SelectedImageKey = StringLookup.ao(1398022056)
                Else
                    e.Node.SelectedImageKey = StringLookup.ao(1398022018)
                End If
            Else
                If selectedHolder.stPassCrypted = String.Empty Then
                    e.Node.SelectedImageKey = StringLookup.ao(1398021649)
                Else
                    e.Node.SelectedImageKey = StringLookup.ao(1398021747)
                End If
            End If
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, StringLookup.ao(1398029793), _
            MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

End Class
