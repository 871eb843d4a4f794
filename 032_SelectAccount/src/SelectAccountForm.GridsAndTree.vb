' Backs the grids and trees of the account selection form: the card debit grid, the cheque book
' grid, the rate grid and the holder tree, plus keeping the section tree and the tab control in
' step. Each loader runs a query into the shared BddMod.oDataSetMain and fills a control from that
' table. The cheque book and holder loaders remove their tables afterwards, while the rate table
' stays in the dataset because FormatCellValue reads it on demand. Grid edits are not written at
' once: they become update records in _pendingAccountUpdates or _checkBookUpdates.
' AccountVariable.bGlobalInProgress is set while code fills cheque book cells, so
' ToggleCheckBookArchived ignores those writes.
Imports GesFineBdd
Imports GesFineBdd.BddMod
Imports GesFineClass

Partial Public Class SelectAccountForm
    Inherits Form

#Region "Variable"

#End Region

#Region "CB"

    ''' <summary>
    ''' Pushes a changed checkbox from one of the three card debit flag columns. A CardDebit is
    ''' built from the whole grid row, with the new value for the edited column and the current cell
    ''' values for the other two, so the queued update always carries all three flags. Other columns
    ''' and header rows (index -1) are ignored. If e.Value cannot be converted by CBool, the
    ''' exception is caught and shown in the dialog below.
    ''' </summary>
    Private Sub CommitCbCheckChange(ByVal sender As Object, ByVal e As DataGridViewCellValueEventArgs)
        Try
            If e.RowIndex >= 0 Then

                If e.ColumnIndex = Me.DGV_CB_a.Index OrElse e.ColumnIndex = Me.DGV_CB_f_k.Index OrElse e.ColumnIndex = Me.DGV_CB_f_dwd.Index Then
                    Dim bNewValue As Boolean = CBool(e.Value)
                    Dim drRow As DataRow
                    Dim oCB As New CardDebit

                    If e.ColumnIndex = Me.DGV_CB_a.Index Then
                        oCB.bArchived = bNewValue
                        oCB.bDefferedDebit = CBool(Me.DGV_CB.Rows(e.RowIndex).Cells(Me.DGV_CB_f_k.Index).Value)
                        oCB.bWorkingDayDebit = CBool(Me.DGV_CB.Rows(e.RowIndex).Cells(Me.DGV_CB_f_dwd.Index).Value)
                    ElseIf e.ColumnIndex = Me.DGV_CB_f_k.Index Then
                        oCB.bDefferedDebit = bNewValue
                        oCB.bArchived = CBool(Me.DGV_CB.Rows(e.RowIndex).Cells(Me.DGV_CB_a.Index).Value)
                        oCB.bWorkingDayDebit = CBool(Me.DGV_CB.Rows(e.RowIndex).Cells(Me.DGV_CB_f_dwd.Index).Value)
                    Else
                        oCB.bWorkingDayDebit = bNewValue
                        oCB.bArchived = CBool(Me.DGV_CB.Rows(e.RowIndex).Cells(Me.DGV_CB_a.Index).Value)
                        oCB.bDefferedDebit = CBool(Me.DGV_CB.Rows(e.RowIndex).Cells(Me.DGV_CB_f_k.Index).Value)
                    End If

                    oCB.iIdCB = CInt(Me.DGV_CB.Rows(e.RowIndex).Cells(Me.DGV_CB_id_cb.Index).Value)
                    oCB.iIdAccount = Me._accountId
                    oCB.stNameDecrypted = Me.DGV_CB.Rows(e.RowIndex).Cells(Me.DGV_CB_f_d.Index).Value.ToString
                    oCB.iDebitDay = CInt(Me.DGV_CB.Rows(e.RowIndex).Cells(Me.DGV_CB_f_dd.Index).Value)
                    oCB.iFixedDay = CInt(Me.DGV_CB.Rows(e.RowIndex).Cells(Me.DGV_CB_f_df.Index).Value)
                    oCB.iIndexLineDGV = e.RowIndex

                    ' The dataset row is taken at the same index as the grid row. This assumes the
                    ' grid rows are in the same order as this table.
                    drRow = BddMod.oDataSetMain.Tables(StringLookup.ao(1398022886)).Rows(e.RowIndex)
                    drRow.BeginEdit()
                    drRow.Item(StringLookup.ao(1398021452)) = oCB.bArchived
                    drRow.Item(StringLookup.ao(1398021485)) = oCB.bDefferedDebit
                    drRow.Item(StringLookup.ao(1398021492)) = oCB.bWorkingDayDebit
                    drRow.EndEdit()
                    ' AcceptChanges leaves the edited row marked as unchanged. The change itself
                    ' reaches the database only through the queued update record.
                    drRow.AcceptChanges()


                    Dim oUpdateCB As CardDebitUpdate
                    oUpdateCB.strCB = oCB
                    oUpdateCB.UpdateKind = UpdateType.UpdateCB
                    ' Each checkbox change adds one more record to the list, so several clicks on
                    ' one card queue several updates.
                    Me._pendingAccountUpdates.Add(oUpdateCB)


                    ' Repaints the row so the grid reads its values again.
                    Me.DGV_CB.InvalidateRow(e.RowIndex)

                End If
            End If
        Catch ex As Exception
            BddMod.oMsg.ShowDialog(ex.Message + System.Environment.NewLine + ex.StackTrace, StringLookup.ao(1398029793), MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub
    ''' <summary>
    ''' Hands every cell click on the card grid to ModifyCardDebit.
    ''' </summary>
    Private Sub RefreshOnCellClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs)
        Me.ModifyCardDebit()
    End Sub


    ''' <summary>
    ''' Builds the update statement from the three flags of the card, each turned into SQL text by
    ''' Get_BoolToSQL, and uses iIdCB to pick the row. Any error is shown in a dialog rather than
    ''' passed on to the caller.
    ''' </summary>
    Private Sub SaveCb(ByVal oCB As CardDebit)
        Try
            Dim strSql As String = String.Concat(StringLookup.ao(1398021433), Get_BoolToSQL(oCB.bArchived), StringLookup.ao(1398021588), Get_BoolToSQL(oCB.bDefferedDebit), StringLookup.ao(1398021573), Get_BoolToSQL(oCB.bWorkingDayDebit), StringLookup.ao(1398021620), CStr(oCB.iIdCB), StringLookup.ao(1398021610))
            BddMod.ExecuteSQLNonQuery(strSql, BddMod.oConnection, True, True, True, Nothing, String.Empty)
        Catch ex As Exception
            BddMod.oMsg.ShowDialog(ex.Message + System.Environment.NewLine + ex.StackTrace, StringLookup.ao(1398029793), MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the cheque book grid for one account. The rows are read into a dataset table, each
    ''' is turned into a CheckBook, and FillCheckBookRow fills a new grid row from it. With no rows
    ''' the grid is simply left empty.
    ''' </summary>
    Private Sub LoadCheckBooks(ByVal iIdAccount As Integer)
        Try
            Dim oDgvRow As DataGridViewRow
            Dim strSql As String
            Dim dRow As DataRow
            Dim oCheckBook As CheckBook

            Me.DGV_CheckBook.Rows.Clear()
            strSql = String.Concat(StringLookup.ao(1398021522), CStr(iIdAccount), StringLookup.ao(1398021565))

            BddMod.LoadTableBddInTableDts(StringLookup.ao(1398021212), strSql, BddMod.oConnection, BddMod.oDataSetMain, Nothing)

            For Each dRow In BddMod.oDataSetMain.Tables(StringLookup.ao(1398021212)).Rows
                oCheckBook = BddMod.Get_CheckBookFromDataRow(dRow)
                oDgvRow = New DataGridViewRow
                oDgvRow.CreateCells(Me.DGV_CheckBook)
                Me.FillCheckBookRow(oDgvRow, oCheckBook)
                Me.DGV_CheckBook.Rows.Add(oDgvRow)
            Next
            ' The cheque book table is removed once the grid holds copies of its data, so it does
            ' not stay in the shared dataset.
            BddMod.oDataSetMain.Tables.Remove(StringLookup.ao(1398021212))
            ' Clears the automatic selection of the first visible cell after the load.
            If Me.DGV_CheckBook.FirstDisplayedCell IsNot Nothing Then Me.DGV_CheckBook.FirstDisplayedCell.Selected = False
        Catch ex As Exception
            BddMod.oMsg.ShowDialog(ex.Message + System.Environment.NewLine + ex.StackTrace, StringLookup.ao(1398029793), MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' The CheckBook is kept in the row Tag, which ToggleCheckBookArchived reads back later. The
    ''' flag is set to True for the whole fill and reset on both the normal path and the error path.
    ''' This keeps cell writes made here from being handled as user toggles.
    ''' </summary>
    Private Sub FillCheckBookRow(ByRef oRow As DataGridViewRow, ByVal oCheckBook As CheckBook)
        Try
            AccountVariable.bGlobalInProgress = True

            oRow.Tag = oCheckBook
            ' Every row gets its height from an integer key in the XML reference document.
            oRow.Height = BddMod.GetXml_KeyInteger(BddMod.XmlDocReference, StringLookup.ao(1398021195), String.Empty)

            oRow.Cells(Me.DGV_Cheque_id_ch.Index).Value = oCheckBook.iIdCH
            oRow.Cells(Me.DGV_Cheque_id_a.Index).Value = oCheckBook.iIdAccount
            oRow.Cells(Me.DGV_Cheque_a.Index).Value = oCheckBook.bArchived
            oRow.Cells(Me.DGV_Cheque_d_r.Index).Value = oCheckBook.dDateReceipt.ToShortDateString
            oRow.Cells(Me.DGV_Cheque_f_d.Index).Value = oCheckBook.stNameDecrypted
            oRow.Cells(Me.DGV_Cheque_f_b.Index).Value = oCheckBook.iNumBegin
            oRow.Cells(Me.DGV_Cheque_f_e.Index).Value = oCheckBook.iNumEnd
            AccountVariable.bGlobalInProgress = False

        Catch ex As Exception
            AccountVariable.bGlobalInProgress = False
            BddMod.oMsg.ShowDialog(ex.Message + System.Environment.NewLine + ex.StackTrace, StringLookup.ao(1398029793), MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Flips the archived state of the cheque book in the selected row when its archive cell raises
    ''' the event. The CheckBook is taken from the Tag of the selected row, and its index comes back
    ''' through the ByRef argument of DGV_Get_TagRowSelected. Calls that arrive while
    ''' bGlobalInProgress is set are ignored.
    ''' </summary>
    Private Sub ToggleCheckBookArchived(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs)
        Try
            If AccountVariable.bGlobalInProgress = False Then
                If e.RowIndex >= 0 AndAlso e.ColumnIndex = Me.DGV_Cheque_a.Index Then
                    Dim iIDatagridViewRow As Integer
                    Dim oCheckBook, oCheckBookOld As CheckBook
                    Dim oTag As Object = BddMod.DGV_Get_TagRowSelected(Me.DGV_CheckBook, iIDatagridViewRow)
                    If oTag IsNot Nothing Then
                        oCheckBook = CType(oTag, CheckBook)
                        oCheckBookOld = oCheckBook
                        oCheckBook.bArchived = Not oCheckBook.bArchived

                        Dim oCheckBookUpdate As CheckBookUpd
                        oCheckBookUpdate.strCheckBook = oCheckBook
                        oCheckBookUpdate.UpdateKind = UpdateType.UpdateArchiveCH

                        ' Refilling the row sets bGlobalInProgress, so the cell writes made here
                        ' do not run this handler again.
                        Me.FillCheckBookRow(Me.DGV_CheckBook.Rows(iIDatagridViewRow), oCheckBookUpdate.strCheckBook)

                        ' The new and the previous state are both passed, so
                        ' Set_ArrayUpdateCheckBook can match the record against those already
                        ' queued in _checkBookUpdates.
                        BddMod.Set_ArrayUpdateCheckBook(Me._checkBookUpdates, oCheckBookUpdate, oCheckBookOld)
                    End If
                End If
            End If
        Catch ex As Exception
            BddMod.oMsg.ShowDialog(ex.Message + System.Environment.NewLine + ex.StackTrace, StringLookup.ao(1398029793), MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Hands every cell click on the cheque book grid to ModifyCheckBook.
    ''' </summary>
    Private Sub HandleCheckBookCellClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs)
        Me.ModifyCheckBook()
    End Sub

    ''' <summary>
    ''' Loads the rate rows of the account into a dataset table that stays in place. The rate grid
    ''' reads its cells from that table through FormatCellValue, so the table must not be removed
    ''' while the grid is shown.
    ''' </summary>
    Private Sub LoadAccountRows2(ByVal iIdAccount As Integer)
        Try
            Dim strSql As String

            strSql = String.Concat(StringLookup.ao(1398021216), CStr(iIdAccount), StringLookup.ao(1398021173))
            BddMod.LoadTableBddInTableDts(StringLookup.ao(1398025942), strSql, BddMod.oConnection, BddMod.oDataSetMain, Nothing)

            ' Setting the count to 0 first drops every row already shown. The second line then
            ' sizes the grid to the new table, and the grid asks for each value again.
            Me.DGV_Rate.RowCount = 0
            Me.DGV_Rate.RowCount = BddMod.oDataSetMain.Tables(StringLookup.ao(1398025942)).Rows.Count

        Catch ex As Exception
            BddMod.oMsg.ShowDialog(ex.Message + System.Environment.NewLine + ex.StackTrace, StringLookup.ao(1398029793), MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Supplies cell values to the rate grid on demand. Nothing is supplied if the table is missing
    ''' or the row index is beyond its rows.
    ''' </summary>
    Private Sub FormatCellValue(ByVal sender As Object, ByVal e As DataGridViewCellValueEventArgs)
        Try

            If BddMod.oDataSetMain.Tables(StringLookup.ao(1398025942)) IsNot Nothing AndAlso e.RowIndex < BddMod.oDataSetMain.Tables(StringLookup.ao(1398025942)).Rows.Count Then

                Select Case e.ColumnIndex
                    Case Me.DGV_Rate_d.Index
                        e.Value = CDate(BddMod.oDataSetMain.Tables(StringLookup.ao(1398025942)).Rows(e.RowIndex).Item(StringLookup.ao(1398021335))).ToShortDateString
                    Case Me.DGV_Rate_f_r.Index
                        ' The stored rate is divided by 100 before formatting: for example, a
                        ' stored 250 becomes 2.5.
                        e.Value = (CDec(BddMod.oDataSetMain.Tables(StringLookup.ao(1398025942)).Rows(e.RowIndex).Item(StringLookup.ao(1398021343))) / 100).ToString(StringLookup.ao(1398021321))
                    Case Me.DGV_Rate_f_m.Index
                        ' NUD_NbDecimalMax and NUD_NbDecimalDisplay are passed as formatting settings,
                        ' so changing them changes how amounts appear.
                        e.Value = BddMod.FormatNumber_Transaction(CDec(BddMod.oDataSetMain.Tables(StringLookup.ao(1398025942)).Rows(e.RowIndex).Item(StringLookup.ao(1398021367))), CInt(Me.NUD_NbDecimalMax.Value), CInt(Me.NUD_NbDecimalDisplay.Value), True, False)
                End Select
            End If
        Catch ex As Exception
            BddMod.oMsg.ShowDialog(ex.Message + System.Environment.NewLine + ex.StackTrace, StringLookup.ao(1398029793), MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the holder tree. The first query lists the holder links of the account, and for
    ''' each link a second query loads that holder by id. A holder whose name cannot be decrypted is
    ''' reported in a dialog and left out of the tree. Links whose holder query returns no row are
    ''' skipped without a message.
    ''' </summary>
    Private Sub LoadHolderTree(ByVal iIdAccount As Integer)
        Try
            Dim strSql As String
            Dim i As Integer
            Dim oHolder As Holder
            Dim oEncrptData As EncryptData
            Dim bDecryptValid As Boolean

            Me.TV_Holder.Nodes.Clear()

            strSql = String.Concat(StringLookup.ao(1398021345), CStr(iIdAccount), StringLookup.ao(1398022013))

            BddMod.LoadTableBddInTableDts(StringLookup.ao(1398021908), strSql, BddMod.oConnection, BddMod.oDataSetMain, Nothing)

            If BddMod.oDataSetMain.Tables(StringLookup.ao(1398021908)).Rows.Count > 0 Then

                For i = 0 To BddMod.oDataSetMain.Tables(StringLookup.ao(1398021908)).Rows.Count - 1

                    strSql = String.Concat(StringLookup.ao(1398021895), BddMod.oDataSetMain.Tables(StringLookup.ao(1398021908)).Rows(i).Item(StringLookup.ao(1398021935)).ToString, StringLookup.ao(1398021610))
                    BddMod.LoadTableBddInTableDts(StringLookup.ao(1398022104), strSql, BddMod.oConnection, BddMod.oDataSetMain, Nothing)

                    If BddMod.oDataSetMain.Tables(StringLookup.ao(1398022104)).Rows.Count > 0 Then
                        oHolder.iIdHolder = CInt(BddMod.oDataSetMain.Tables(StringLookup.ao(1398022104)).Rows(0).Item(StringLookup.ao(1398021935)))
                        oHolder.stNameCrypted = BddMod.oDataSetMain.Tables(StringLookup.ao(1398022104)).Rows(0).Item(StringLookup.ao(1398022095)).ToString
                        oHolder.stPassCrypted = BddMod.oDataSetMain.Tables(StringLookup.ao(1398022104)).Rows(0).Item(StringLookup.ao(1398022137)).ToString

                        oHolder.bArchived = CBool(BddMod.oDataSetMain.Tables(StringLookup.ao(1398022104)).Rows(0).Item(StringLookup.ao(1398021452)))

                        'decrypted
                        bDecryptValid = True
                        Try
                            ' The name is decrypted by an EncryptData made from Get_StringId(0,
                            ' Integer.MaxValue) and the stored stPassCrypted of the holder.
                            oEncrptData = New EncryptData(BddMod.Get_StringId(0, Integer.MaxValue), oHolder.stPassCrypted)
                            oHolder.stNameDecrypted = oEncrptData.DecryptData(oHolder.stNameCrypted)
                        Catch ex As Exception
                            oHolder.stNameDecrypted = String.Empty
                            bDecryptValid = False
                            BddMod.oMsg.ShowDialog(BddMod.oRM.GetString(StringLookup.ao(1398022115)), BddMod.oRM.GetString(StringLookup.ao(1398022039)), MessageBoxButtons.OK, MessageBoxIcon.Error)
                        End Try

                        If bDecryptValid Then

                            ' The icon depends on two facts: whether the holder is archived and
                            ' whether stPassCrypted is non-empty. That gives four possible images.
                            If oHolder.bArchived Then
                                If oHolder.stPassCrypted <> String.Empty Then
                                    Me.TV_Holder.Nodes.Add(oHolder.stNameCrypted, oHolder.stNameDecrypted, StringLookup.ao(1398022018))
                                Else
                                    Me.TV_Holder.Nodes.Add(oHolder.stNameCrypted, oHolder.stNameDecrypted, StringLookup.ao(1398022056))
                                End If
                            Else
                                If oHolder.stPassCrypted <> String.Empty Then
                                    Me.TV_Holder.Nodes.Add(oHolder.stNameCrypted, oHolder.stNameDecrypted, StringLookup.ao(1398021747))
                                Else
                                    Me.TV_Holder.Nodes.Add(oHolder.stNameCrypted, oHolder.stNameDecrypted, StringLookup.ao(1398021649))
                                End If
                            End If
                            ' The node key is the encrypted name, and the Tag is set by looking up
                            ' that key. If two holders have the same encrypted name, the lookup
                            ' returns the first node.
                            Me.TV_Holder.Nodes(oHolder.stNameCrypted).Tag = oHolder

                        End If
                    End If

                Next

                ' The per-holder table exists only if the loop ran, so it is removed only inside
                ' this branch.
                BddMod.oDataSetMain.Tables.Remove(StringLookup.ao(1398022104))

            End If

            BddMod.oDataSetMain.Tables.Remove(StringLookup.ao(1398021908))
        Catch ex As Exception
            BddMod.oMsg.ShowDialog(ex.Message + System.Environment.NewLine + ex.StackTrace, StringLookup.ao(1398029793), MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Shows the tab page that matches the name of the selected section node and sets that node's
    ''' selected image. Picking the TP_Advanced node sets _isCustomNodeSelected, and nothing in this
    ''' handler resets it.
    ''' </summary>
    Private Sub OnTreeNodeSelected(ByVal sender As Object, ByVal e As TreeViewEventArgs)
        Try
            Select Case Me.TV_Account.SelectedNode.Name
                Case Me.TP_Kind.Name
                    Me.TC_Account.SelectTab(Me.TP_Kind)
                    e.Node.SelectedImageKey = StringLookup.ao(1398025859)
                Case Me.TP_Property.Name
                    Me.TC_Account.SelectTab(Me.TP_Property)
                    e.Node.SelectedImageKey = StringLookup.ao(1398024531)
                Case Me.TP_Transaction.Name
                    Me.TC_Account.SelectTab(Me.TP_Transaction)
                    e.Node.SelectedImageKey = StringLookup.ao(1398024546)
                Case Me.TP_Doc.Name
                    Me.TC_Account.SelectTab(Me.TP_Doc)
                    e.Node.SelectedImageKey = StringLookup.ao(1398024504)
                Case Me.TP_CB.Name
                    Me.TC_Account.SelectTab(Me.TP_CB)
                    e.Node.SelectedImageKey = StringLookup.ao(1398024645)
                Case Me.TP_Cheque.Name
                    Me.TC_Account.SelectTab(Me.TP_Cheque)
                    e.Node.SelectedImageKey = StringLookup.ao(1398024593)
                Case Me.TP_Holder.Name
                    Me.TC_Account.SelectTab(Me.TP_Holder)
                    e.Node.SelectedImageKey = StringLookup.ao(1398024636)
                Case Me.TP_Advanced.Name
                    Me.TC_Account.SelectTab(Me.TP_Advanced)
                    e.Node.SelectedImageKey = StringLookup.ao(1398024262)
                    Me._isCustomNodeSelected = True
            End Select

            ' The first caption appears only in edit mode, when the selected node is not the last
            ' one, and when the TP_Advanced node has not been chosen.
            If Me.eFormType = FormType.Add AndAlso Me.TV_Account.SelectedNode.Index < Me.TV_Account.Nodes.Count - 1 AndAlso Not Me._isCustomNodeSelected Then
                ' With 8 nodes, for example, indexes 0 to 6 pass the index test, and index 7, the
                ' last node, gets the other caption.
                Me.OK.Text = String.Concat(StringLookup.ao(1398024396), BddMod.oRM.GetString(StringLookup.ao(1398021680)))
            Else
                Me.OK.Text = String.Concat(StringLookup.ao(1398024396), BddMod.oRM.GetString(StringLookup.ao(1398021664)))
            End If

        Catch ex As Exception
            BddMod.oMsg.ShowDialog(ex.Message + System.Environment.NewLine + ex.StackTrace, StringLookup.ao(1398029793), MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Selects the tree node at the same position as the chosen tab. This assumes the tree nodes
    ''' and the tab pages are in the same order. An index with no matching node raises an exception,
    ''' which is shown in the dialog below.
    ''' </summary>
    Private Sub OnTabIndexSynced(ByVal sender As Object, ByVal e As EventArgs)
        Try
            Me.TV_Account.SelectedNode = Me.TV_Account.Nodes(Me.TC_Account.SelectedIndex)
        Catch ex As Exception
            BddMod.oMsg.ShowDialog(ex.Message + System.Environment.NewLine + ex.StackTrace, StringLookup.ao(1398029793), MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub


#End Region

End Class
