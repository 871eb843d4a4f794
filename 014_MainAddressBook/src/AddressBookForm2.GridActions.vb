' Grid event handlers and address actions for the address book form. Cell events read and write
' the in-memory tables in BddMod.oDataSetMain, header clicks sort through a plugin and save the
' sort in XML settings, and the context-menu state follows the grid. The add, modify, copy and
' delete flows either open AddressBookForm or run SQL and remove rows from the Address and
' SearchAddress tables, then refresh the grid through Update_PluginData. Two shared flags tie
' these methods together: bDeSelectOnLostFocusMain is switched off while a dialog is open, and
' bGlobalInProgress is raised while the search controls are reset so that cell events return
' early.
#Region " Imports "

Imports System.IO
Imports System.ComponentModel

Imports GesFineBdd

Imports GesFineBdd.BddMod
Imports GesFineMsg
Imports GesFineClass

#End Region

Partial Public Class AddressBookForm2
    Inherits Form

#Region " Event Area "

    ''' <summary>
    ''' Builds the tooltip for the address and image cells from the AddressDialog table. It returns
    ''' without a tooltip while bGlobalInProgress is set, and it also does so for header rows
    ''' (RowIndex below zero) and for any other column.
    ''' </summary>
    Private Sub SetCellToolTipText(ByVal sender As Object, ByVal e As DataGridViewCellToolTipTextNeededEventArgs)
        Try
            If AddressVariable.bGlobalInProgress Then Return
            If e.RowIndex < 0 OrElse (e.ColumnIndex <> DGV_AD_f_address.Index AndAlso e.ColumnIndex <> ImageColumn.Index) Then Return
            ' The grid row index is used directly as an index into the AddressDialog table rows,
            ' so a missing table or an index past its last row ends the handler instead of
            ' throwing.
            If BddMod.oDataSetMain.Tables(AddressBook.cst_Table_AddressDialog) Is Nothing OrElse e.RowIndex >= BddMod.oDataSetMain.Tables(AddressBook.cst_Table_AddressDialog).Rows.Count Then Return

            Dim oRowTmp As DataRow = BddMod.oDataSetMain.Tables(AddressBook.cst_Table_AddressDialog).Rows(e.RowIndex)

            Select Case e.ColumnIndex
                Case DGV_AD_f_address.Index
                    ' When both address lines hold values they are shown on two lines, for example
                    ' "12 Main St" and "Apt 4" become "12 Main St", a newline, then "Apt 4". When
                    ' only one line holds a value it is shown alone, and when neither does the
                    ' tooltip is empty.
                    If oRowTmp(AddressBook.cst_Col_Address) IsNot DBNull.Value AndAlso _
                    oRowTmp(AddressBook.cst_Col_Address2) IsNot DBNull.Value Then
                        e.ToolTipText = oRowTmp(AddressBook.cst_Col_Address).ToString & System.Environment.NewLine & _
                                        oRowTmp(AddressBook.cst_Col_Address2).ToString
                    ElseIf oRowTmp(AddressBook.cst_Col_Address) IsNot DBNull.Value Then
                        e.ToolTipText = oRowTmp(AddressBook.cst_Col_Address).ToString
                    ElseIf oRowTmp(AddressBook.cst_Col_Address2) IsNot DBNull.Value Then
                        e.ToolTipText = oRowTmp(AddressBook.cst_Col_Address2).ToString
                    Else
                        e.ToolTipText = String.Empty
                    End If
                Case ImageColumn.Index
                    ' The image column's tooltip is the note text. A null note leaves ToolTipText
                    ' unchanged.
                    If oRowTmp(AddressBook.cst_Col_Note) IsNot DBNull.Value Then e.ToolTipText = oRowTmp(AddressBook.cst_Col_Note).ToString
            End Select

        Catch ex As Exception
            BddMod.oMsg.ShowDialog(ex.Message & System.Environment.NewLine & ex.StackTrace, AddressBook.cst_MediumName, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Stores a checkbox value pushed by the grid into the Selection column of both the Address and
    ''' AddressDialog tables. The row is found by the id in the grid row's DGV_AD_id cell. Values
    ''' from any other column are ignored.
    ''' </summary>
    Private Sub SaveCellCheckValue(ByVal sender As Object, ByVal e As DataGridViewCellValueEventArgs)
        Try
            If e.RowIndex < 0 OrElse DataGridView.Columns(e.ColumnIndex).Name <> CheckBoxColumn.Name Then Return

            Dim bValueTmp As Boolean = e.Value
            Dim iIdAddressTmp As Integer = DataGridView.Rows(e.RowIndex).Cells(DGV_AD_id.Name).Value
            ' Rows.Find looks up the table's primary key. When no Address row has this id, neither
            ' table is changed.
            Dim oRowDialog As DataRow = BddMod.oDataSetMain.Tables(AddressBook.cst_Table_Address).Rows.Find(iIdAddressTmp)

            If oRowDialog Is Nothing Then Return

            oRowDialog.BeginEdit()
            oRowDialog(AddressBook.cst_Col_Selection) = bValueTmp
            oRowDialog.EndEdit()
            ' AcceptChanges leaves the row Unchanged, so the selection flag is held only in memory
            ' and is not a pending change to the data.
            oRowDialog.AcceptChanges()

            ' The same value is written into the AddressDialog row so that both tables agree on
            ' the selection.
            oRowDialog = BddMod.oDataSetMain.Tables(AddressBook.cst_Table_AddressDialog).Rows.Find(iIdAddressTmp)

            oRowDialog.BeginEdit()
            oRowDialog(AddressBook.cst_Col_Selection) = bValueTmp
            oRowDialog.EndEdit()
            oRowDialog.AcceptChanges()

        Catch ex As Exception
            BddMod.oMsg.ShowDialog(ex.Message & System.Environment.NewLine & ex.StackTrace, AddressBook.cst_MediumName, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    Private Sub EndEditOnCellMouseDown(ByVal sender As Object, ByVal e As DataGridViewCellMouseEventArgs)
        ' A mouse-down on a data row of the checkbox column commits any edit in progress before
        ' the click is handled.
        If e.RowIndex >= 0 AndAlso e.ColumnIndex = CheckBoxColumn.Index Then DataGridView.EndEdit()
    End Sub

    Private Sub HandleCellDoubleClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs)
        ' A double-click opens the selected address for modification. With no selected row,
        ' EditSelectedAddress does nothing.
        Me.EditSelectedAddress(BddMod.FormType.Modify)
    End Sub

    Private Sub SortColumnOnHeaderClick(ByVal sender As Object, ByVal e As DataGridViewCellMouseEventArgs)
        Try
            ' Only columns set to programmatic sort mode are handled. Any other header click does
            ' nothing here.
            If DataGridView.Columns(e.ColumnIndex).SortMode = DataGridViewColumnSortMode.Programmatic Then
                Dim stPluginFullNameTmp As String = System.IO.Path.Combine(My.Application.Info.DirectoryPath, "GesFineAdB.dll")
                ' Calls a static member of the GesFineAdB.dll plugin next to the executable,
                ' passing the localized sort-column key and True.
                Run_SubStaticFromPlugin(stPluginFullNameTmp, AddressBook.cst_ClassNamePlugin, AddressBook.cst_Function_PluginDB_ColumnSort, _
                                                         New Object() {oRM.GetString(AddressBook.cst_Key_SortColumn) _
                                                                       , True})

                BddMod.DGV_Set_ColumnWithGlyph(DataGridView, e.ColumnIndex)

                ' The stored sort description is read from the XML settings, updated for the
                ' clicked column and its current glyph direction, then written back so the sort is
                ' kept between sessions.
                Dim stColumnData As String = GetXml_KeyString(XmlDocReference, AddressVariable.cst_XmlTitle_ColumnSorted, AddressBook.cst_MediumName)
                BddMod.DGV_Set_DisplayColumnSort(DataGridView.Columns, stColumnData, e.ColumnIndex, DataGridView.Columns(e.ColumnIndex).HeaderCell.SortGlyphDirection)
                Call SetXml_KeyValue(AddressVariable.cst_XmlTitle_ColumnSorted, stColumnData, AddressBook.cst_MediumName)
                ' The flag is raised before ApplyFilterAndSort so that it can tell a pure re-sort
                ' apart from a full data reload.
                AddressBookSetting.bOnlySortData = True
                ApplyFilterAndSort()
            End If
        Catch ex As Exception
            BddMod.oMsg.ShowDialog(ex.Message & System.Environment.NewLine & ex.StackTrace, AddressBook.cst_MediumName, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    Private Sub DeselectRowsOnLostFocus(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Switching MultiSelect off and back on drops the grid's current selection. While a dialog
        ' from this form is open the flag is False, so the selection survives the loss of focus.
        If AddressVariable.bDeSelectOnLostFocusMain = True Then
            DataGridView.MultiSelect = False
            DataGridView.MultiSelect = True
        End If
    End Sub

    Private Sub ShowRightClickSelection(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Call BddMod.DGV_SelectMouseRight(DataGridView, e)
    End Sub

    Private Sub UpdateContextMenuState(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs)
        Try
            ' Modify and Delete need a selected row. DeleteAll only needs the grid to have rows.
            If DataGridView.SelectedRows.Count > 0 Then
                TSMI_Address_Modify.Enabled = True
                TSMI_Address_Delete.Enabled = True
            Else
                TSMI_Address_Modify.Enabled = False
                TSMI_Address_Delete.Enabled = False
            End If


            If DataGridView.RowCount > 0 Then
                TSMI_Address_DeleteAll.Enabled = True
            Else
                TSMI_Address_DeleteAll.Enabled = False
            End If

        Catch ex As Exception
            BddMod.oMsg.ShowDialog(ex.Message & System.Environment.NewLine & ex.StackTrace, AddressBook.cst_MediumName, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    Private Sub HandleDropDownClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripDropDownClosedEventArgs)
        ' Processes pending window messages after the menu closes, so that the screen can repaint
        ' before any further work.
        Application.DoEvents()
    End Sub

#End Region

    ''' <summary>
    ''' Starts the insert flow. A holder id is fetched from the Classification plugin, a new Address
    ''' is opened in AddressBookForm in insert mode, and the grid is refreshed if the dialog flags a
    ''' change.
    ''' </summary>
    Private Sub AddNewAddress()
        Try
            Dim iIdHolderTmp As Integer = BddMod.Run_FunctionStaticFromPlugin(IO.Path.Combine(IO.Path.Combine(My.Application.Info.DirectoryPath, "Classification"), "GesFineClassification.dll"), "Classification", "GetIdClassificationForAddressDB", Nothing)

            ' A holder id of zero or less means there is no main user, so an information message
            ' is shown and no form opens.
            If iIdHolderTmp > 0 Then
                Dim oAddress As New Address
                oAddress.iIdHolder = iIdHolderTmp

                Dim oF_Add As New AddressBookForm
                oF_Add.eFormType = FormType.Insert
                oF_Add.oHandleParent = Me.Handle
                oF_Add.Add(oAddress, True)
                Application.DoEvents()

                ' The dialog marks bNeedUpdateData when it saves. Only then is the plugin data
                ' reloaded.
                If oAddress.bNeedUpdateData Then BddMod.Update_PluginData(BddMod.RefreshType.WithDataOnly, String.Empty)
            Else
                BddMod.oMsg.ShowDialog(oRM.GetString(AddressBook.cst_Msg_NoMainUserInfo), oRM.GetString(AddressBook.cst_Msg_TitleError), MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If

        Catch ex As Exception
            BddMod.oMsg.ShowDialog(ex.Message & System.Environment.NewLine & ex.StackTrace, AddressBook.cst_MediumName, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Copies the selected AddressDialog row into an Address object and opens it in
    ''' AddressBookForm. In Modify mode the row's id is kept. In any other mode, such as a copy, the
    ''' id is left at its default and the name is suffixed with a space and the localized copy word,
    ''' so "Smith" becomes "Smith Copy" in English.
    ''' </summary>
    Private Sub EditSelectedAddress(ByVal pFormType As BddMod.FormType)
        Try
            Dim oRowDialogTmp As DataRow = BddMod.DGV_Get_DataRowSelected(DataGridView, AddressBook.cst_Table_AddressDialog, 0)

            If oRowDialogTmp IsNot Nothing Then
                Dim oAddress As New Address
                If pFormType = BddMod.FormType.Modify Then
                    oAddress.iIdAddress = oRowDialogTmp(AddressBook.cst_Col_IdAddress)
                    oAddress.bNeedUpdateData = False
                    oAddress.stNameDecrypted = oRowDialogTmp(AddressBook.cst_Col_Name).ToString
                Else
                    oAddress.stNameDecrypted = oRowDialogTmp(AddressBook.cst_Col_Name).ToString & BddMod.SpaceEx(1) & oRM.GetString(AddressBook.cst_Msg_Copy)
                End If
                oAddress.iIdHolder = oRowDialogTmp(AddressBook.cst_Col_IdHolder)

                ' Each optional column is copied only when it is not DBNull, so null fields keep
                ' the Address defaults.
                If oRowDialogTmp.Item(AddressBook.cst_Col_IdClassification) IsNot DBNull.Value Then oAddress.iIdClassification = oRowDialogTmp.Item(AddressBook.cst_Col_IdClassification)
                If oRowDialogTmp.Item(AddressBook.cst_Col_Kind) IsNot DBNull.Value Then oAddress.oKind = oRowDialogTmp.Item(AddressBook.cst_Col_Kind)
                If oRowDialogTmp.Item(AddressBook.cst_Col_Address) IsNot DBNull.Value Then oAddress.stAddress1Decrypted = oRowDialogTmp.Item(AddressBook.cst_Col_Address).ToString
                If oRowDialogTmp.Item(AddressBook.cst_Col_Address2) IsNot DBNull.Value Then oAddress.stAddress2Decrypted = oRowDialogTmp.Item(AddressBook.cst_Col_Address2).ToString
                If oRowDialogTmp.Item(AddressBook.cst_Col_Code) IsNot DBNull.Value Then oAddress.stCodeDecrypted = oRowDialogTmp.Item(AddressBook.cst_Col_Code).ToString
                If oRowDialogTmp.Item(AddressBook.cst_Col_City) IsNot DBNull.Value Then oAddress.stCityDecrypted = oRowDialogTmp.Item(AddressBook.cst_Col_City).ToString
                If oRowDialogTmp.Item(AddressBook.cst_Col_Country) IsNot DBNull.Value Then oAddress.stCodeCountry = oRowDialogTmp.Item(AddressBook.cst_Col_Country).ToString
                If oRowDialogTmp.Item(AddressBook.cst_Col_Phone1) IsNot DBNull.Value Then oAddress.stPhone1Decrypted = oRowDialogTmp.Item(AddressBook.cst_Col_Phone1).ToString
                If oRowDialogTmp.Item(AddressBook.cst_Col_Phone2) IsNot DBNull.Value Then oAddress.stPhone2Decrypted = oRowDialogTmp.Item(AddressBook.cst_Col_Phone2).ToString
                If oRowDialogTmp.Item(AddressBook.cst_Col_Phone3) IsNot DBNull.Value Then oAddress.stPhone3Decrypted = oRowDialogTmp.Item(AddressBook.cst_Col_Phone3).ToString
                If oRowDialogTmp.Item(AddressBook.cst_Col_Email) IsNot DBNull.Value Then oAddress.stEmailDecrypted = oRowDialogTmp.Item(AddressBook.cst_Col_Email).ToString
                ' The mailing-list flag is assigned without a DBNull check, so the row is expected
                ' to hold a value there.
                oAddress.bInMailingList = oRowDialogTmp.Item(AddressBook.cst_Col_InMailingList)
                If oRowDialogTmp.Item(AddressBook.cst_Col_DateOfBirth) IsNot DBNull.Value Then oAddress.dDateOfBirth = oRowDialogTmp.Item(AddressBook.cst_Col_DateOfBirth)
                If oRowDialogTmp.Item(AddressBook.cst_Col_Note) IsNot DBNull.Value Then oAddress.stNoteDecrypted = oRowDialogTmp.Item(AddressBook.cst_Col_Note).ToString

                Dim oF_Mod As New AddressBookForm
                oF_Mod.eFormType = pFormType
                oF_Mod.oHandleParent = Me.Handle

                ' Turning off deselect-on-lost-focus keeps the grid selection while the modal
                ' dialog takes focus. The flag is set back right after the dialog and also in the
                ' Catch block.
                AddressVariable.bDeSelectOnLostFocusMain = False
                oF_Mod.ModifyCopy(oAddress, True)
                AddressVariable.bDeSelectOnLostFocusMain = True
                Application.DoEvents()

                If oAddress.bNeedUpdateData Then
                    ' The scroll position is captured before the refresh, so that
                    ' DGV_SelectLineFromId can reselect the row by its id and scroll back to where
                    ' the user was.
                    Dim iFirstDisplayedScrollingRowTmp As Integer = DataGridView.FirstDisplayedScrollingRowIndex

                    BddMod.Update_PluginData(BddMod.RefreshType.WithDataOnly, String.Empty)

                    BddMod.DGV_SelectLineFromId(oAddress.iIdAddress.ToString, DGV_AD_id.Index, DataGridView, iFirstDisplayedScrollingRowTmp)
                End If
            End If

        Catch ex As Exception
            AddressVariable.bDeSelectOnLostFocusMain = True
            BddMod.oMsg.ShowDialog(ex.Message & System.Environment.NewLine & ex.StackTrace, AddressBook.cst_MediumName, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Deletes the selected address after a Yes/No confirmation, but only if Ctrl_UseAddress
    ''' reports that the address is not in use. Otherwise a message names the users in
    ''' stRecordLockNameTmp. After deleting, it refreshes the grid and restores the scroll position
    ''' and selection index.
    ''' </summary>
    Private Sub DeleteSelectedAddress()
        Try
            Dim iRowSelected As Integer
            Dim oRowDialogTmp As DataRow = BddMod.DGV_Get_DataRowSelected(DataGridView, AddressBook.cst_Table_AddressDialog, iRowSelected)
            If oRowDialogTmp IsNot Nothing Then
                AddressVariable.bDeSelectOnLostFocusMain = False
                ' MessageBoxDefaultButton.Button2 makes No the default answer, so pressing Enter
                ' does not delete.
                If BddMod.oMsg.ShowDialog(String.Format(oRM.GetString(AddressBook.cst_Msg_GetAreYouSureYouWantToDeleteAddress), oRowDialogTmp(AddressBook.cst_Col_Name).ToString.ToUpper), _
                                          oRM.GetString(AddressBook.cst_Msg_TitleError), MessageBoxButtons.YesNo, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                    Application.DoEvents()
                    BddMod.Purge_ThirdPartyNotMoreUsed()

                    Dim stRecordLockNameTmp As String = String.Empty

                    ' The single id is passed as a string. A result of 0 means no use was found,
                    ' and any other result leads to the in-use message.
                    If BddMod.Ctrl_UseAddress(CInt(oRowDialogTmp(AddressBook.cst_Col_IdAddress)).ToString, String.Empty, stRecordLockNameTmp) = 0 Then
                        ' The classification id and type of use come from the Classification
                        ' plugin and are passed to Get_ThirdPartyList before the SQL runs.
                        Dim iIdClassificationTmp As Integer = BddMod.Run_FunctionStaticFromPlugin(System.IO.Path.Combine(System.IO.Path.Combine(My.Application.Info.DirectoryPath, "Classification"), "GesFineClassification.dll"), "Classification", "GetIdClassificationForAddressDB", Nothing)
                        Dim bIsCompleteClassificationTmp As Boolean = Run_FunctionStaticFromPlugin(System.IO.Path.Combine(System.IO.Path.Combine(My.Application.Info.DirectoryPath, "Classification"), "GesFineClassification.dll"), "Classification", "GetTypeOfUseForAddressDB", Nothing)
                        Get_ThirdPartyList(bIsCompleteClassificationTmp, iIdClassificationTmp)
                        ' The statement is built by placing the numeric id between two SQL
                        ' constants. CInt makes sure only an integer is placed into the text.
                        Dim stSql As String = cst_Sql_UpdateValue & CInt(oRowDialogTmp(AddressBook.cst_Col_IdAddress)) & cst_Sql_AddressSelection
                        BddMod.ExecuteSQLNonQuery(stSql, BddMod.oConnection, True, True, True, Nothing, String.Empty)

                        Dim oRowDatasetTmp As DataRow = BddMod.oDataSetMain.Tables(AddressBook.cst_Table_Address).Rows.Find(CInt(oRowDialogTmp(AddressBook.cst_Col_IdAddress)))
                        ' Delete followed by AcceptChanges removes the row from the table
                        ' outright, instead of leaving it marked as Deleted.
                        oRowDatasetTmp.Delete()
                        BddMod.oDataSetMain.Tables(AddressBook.cst_Table_Address).AcceptChanges()

                        oRowDatasetTmp = BddMod.oDataSetMain.Tables(AddressBook.cst_Table_SearchAddress).Rows.Find(CInt(oRowDialogTmp(AddressBook.cst_Col_IdAddress)))
                        If oRowDatasetTmp IsNot Nothing Then
                            oRowDatasetTmp.Delete()
                            BddMod.oDataSetMain.Tables(AddressBook.cst_Table_SearchAddress).AcceptChanges()
                        End If

                        Dim iFirstDisplayedScrollingRowTmp As Integer = DataGridView.FirstDisplayedScrollingRowIndex

                        BddMod.Update_PluginData(BddMod.RefreshType.WithDataOnly, String.Empty)

                        ' The saved scroll position is restored only if there was one (-1 means
                        ' none) and the grid still has rows.
                        If iFirstDisplayedScrollingRowTmp > -1 AndAlso DataGridView.Rows.Count > 0 Then
                            DataGridView.FirstDisplayedScrollingRowIndex = iFirstDisplayedScrollingRowTmp
                        End If

                        ' The same index is reselected when it still exists. For example, deleting
                        ' index 4 of 5 rows leaves 4 rows, 4 < 4 fails, and nothing is selected.
                        If iRowSelected < DataGridView.Rows.Count Then
                            DataGridView.Rows(iRowSelected).Selected = True
                        End If
                    Else
                        oMsg.ShowDialog(oRM.GetString(AddressBook.cst_Msg_SorryButThisAddressIsUse) _
                                        & System.Environment.NewLine & System.Environment.NewLine & _
                                        String.Format(oRM.GetString(AddressBook.cst_Msg_ThisAddressAreUseBy), oRowDialogTmp(AddressBook.cst_Col_Name).ToString.ToUpper) _
                                        & System.Environment.NewLine & System.Environment.NewLine & _
                                        stRecordLockNameTmp.ToUpper, oRM.GetString(AddressBook.cst_Msg_TitleError), MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End If
                End If
                ' Restored on every path through the confirmation, including a No answer and the
                ' in-use case.
                AddressVariable.bDeSelectOnLostFocusMain = True
            End If

        Catch ex As Exception
            AddressVariable.bDeSelectOnLostFocusMain = True
            oMsg.ShowDialog(ex.Message & System.Environment.NewLine & ex.StackTrace, AddressBook.cst_MediumName, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Deletes every row currently in the AddressDialog table, skipping the ids that
    ''' Ctrl_UseAddress reports as in use. It asks once for confirmation, and the message gives the
    ''' count that can be deleted and the count that is blocked.
    ''' </summary>
    Private Sub DeleteMultipleAddresses()
        Try
            Dim iCountAddress As Integer
            Dim stIdAddressTmp As String = String.Empty

            Dim oRowDialogTmp As DataRow
            For Each oRowDialogTmp In BddMod.oDataSetMain.Tables(AddressBook.cst_Table_AddressDialog).Rows
                ' Each id gets a leading comma, and the first comma is dropped below. For ids 3, 7
                ' and 9 the string goes from ",3,7,9" to "3,7,9".
                stIdAddressTmp &= "," & oRowDialogTmp(AddressBook.cst_Col_IdAddress).ToString
                iCountAddress += 1
            Next

            If stIdAddressTmp <> String.Empty Then
                stIdAddressTmp = stIdAddressTmp.Substring(1)

                BddMod.Purge_ThirdPartyNotMoreUsed()

                Dim stIdAddressUsedTmp As String = String.Empty
                Dim stRecordLockNameTmp As String = String.Empty
                ' The code treats the result as the number of ids in use. stIdAddressUsedTmp
                ' receives their comma-separated ids and stRecordLockNameTmp receives the names
                ' shown in the message.
                Dim iCountAddressUsed As Integer = BddMod.Ctrl_UseAddress(stIdAddressTmp, stIdAddressUsedTmp, stRecordLockNameTmp)

                Dim stMsg As String
                ' With 5 addresses and 2 in use, the message offers to delete 3 and explains that
                ' 2 are in use.
                If iCountAddressUsed > 0 Then
                    stMsg = String.Format(oRM.GetString(AddressBook.cst_Msg_GetAreYouSureYouWantToDeleteSelectionAddress), iCountAddress - iCountAddressUsed) _
                    & System.Environment.NewLine & System.Environment.NewLine & _
                    String.Format(oRM.GetString(AddressBook.cst_Msg_SorryButTheseAddressesAreUse), iCountAddressUsed, stRecordLockNameTmp.ToUpper)
                Else
                    stMsg = String.Format(oRM.GetString(AddressBook.cst_Msg_GetAreYouSureYouWantToDeleteSelectionAddress), iCountAddress)
                End If

                ' The dialog is always shown. Deletion happens only on Yes and when at least one
                ' address is not in use, so if every address is used nothing is deleted whatever
                ' the answer.
                If BddMod.oMsg.ShowDialog(stMsg, oRM.GetString(AddressBook.cst_Msg_TitleError), MessageBoxButtons.YesNo, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes _
                AndAlso iCountAddress - iCountAddressUsed > 0 Then
                    Dim iIdClassificationTmp As Integer = BddMod.Run_FunctionStaticFromPlugin(System.IO.Path.Combine(System.IO.Path.Combine(My.Application.Info.DirectoryPath, "Classification"), "GesFineClassification.dll"), "Classification", "GetIdClassificationForAddressDB", Nothing)
                    Dim bIsCompleteClassificationTmp As Boolean = Run_FunctionStaticFromPlugin(System.IO.Path.Combine(System.IO.Path.Combine(My.Application.Info.DirectoryPath, "Classification"), "GesFineClassification.dll"), "Classification", "GetTypeOfUseForAddressDB", Nothing)
                    Get_ThirdPartyList(bIsCompleteClassificationTmp, iIdClassificationTmp)

                    Dim astIdAddress() As String = stIdAddressTmp.Split(CChar(","))

                    Dim stIdListTmp As String = String.Empty
                    If stIdAddressUsedTmp <> String.Empty Then
                        Dim astAddressUsed() As String = stIdAddressUsedTmp.Split(CChar(","))
                        Dim aiAddressUsed(astAddressUsed.Length - 1) As Integer
                        For i As Integer = 0 To astAddressUsed.Length - 1
                            aiAddressUsed(i) = astAddressUsed(i)
                        Next
                        ' The used ids are sorted because Array.BinarySearch needs a sorted array.
                        Array.Sort(aiAddressUsed)

                        For i As Integer = 0 To astIdAddress.Length - 1
                            ' A negative BinarySearch result means the id is not in use, so it is
                            ' kept. For all ids "3,7,9" and used "7", the list becomes "3,9".
                            If Array.BinarySearch(aiAddressUsed, CInt(astIdAddress(i))) < 0 Then
                                If stIdListTmp = String.Empty Then
                                    stIdListTmp = astIdAddress(i).ToString
                                Else
                                    stIdListTmp &= "," & astIdAddress(i).ToString
                                End If
                            End If
                        Next
                    Else
                        stIdListTmp = stIdAddressTmp
                    End If

                    Dim stSql As String = cst_Sql_UpdateValue & stIdListTmp & cst_Sql_AddressSelection
                    BddMod.ExecuteSQLNonQuery(stSql, BddMod.oConnection, True, True, True, Nothing, String.Empty)

                    ' The in-memory rows are removed only for the ids actually sent to SQL. Ids
                    ' missing from a table are skipped.
                    astIdAddress = stIdListTmp.Split(CChar(","))
                    For i As Integer = 0 To astIdAddress.Length - 1
                        Dim oRowDatasetTmp As DataRow = BddMod.oDataSetMain.Tables(AddressBook.cst_Table_Address).Rows.Find(CInt(astIdAddress(i)))
                        If oRowDatasetTmp IsNot Nothing Then
                            oRowDatasetTmp.Delete()
                            oRowDatasetTmp.AcceptChanges()
                        End If

                        oRowDatasetTmp = BddMod.oDataSetMain.Tables(AddressBook.cst_Table_SearchAddress).Rows.Find(CInt(astIdAddress(i)))
                        If oRowDatasetTmp IsNot Nothing Then
                            oRowDatasetTmp.Delete()
                            oRowDatasetTmp.AcceptChanges()
                        End If
                    Next

                    ' A single refresh runs after all the rows are removed, not one per id.
                    BddMod.Update_PluginData(BddMod.RefreshType.WithDataOnly, String.Empty)
                End If

            End If

        Catch ex As Exception
            BddMod.oMsg.ShowDialog(ex.Message & System.Environment.NewLine & ex.StackTrace, AddressBook.cst_MediumName, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Shows or hides the search panel. The search button's check state is kept in step with the
    ''' panel, the new collapsed state is saved to the XML settings, and the filter is reapplied
    ''' when pbUpdateData is True.
    ''' </summary>
    Private Sub TogglePanelCollapsed(ByVal pbUpdateData As Boolean)
        Try
            If SplitContainer.Panel1Collapsed Then
                SplitContainer.Panel1Collapsed = False
                Btn_Address_Search.CheckState = CheckState.Checked
            Else
                SplitContainer.Panel1Collapsed = True
                Btn_Address_Search.CheckState = CheckState.Unchecked
            End If
            Call SetXml_KeyValue(AddressVariable.cst_XmlTitle_SearchCollapsed, SplitContainer.Panel1Collapsed, AddressBook.cst_MediumName)
            If pbUpdateData Then ApplyFilterAndSort()
        Catch ex As Exception
            BddMod.oMsg.ShowDialog(ex.Message & System.Environment.NewLine & ex.StackTrace, AddressBook.cst_MediumName, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Clears every search control and the stored classification and country filters. This happens
    ''' when the saved settings say the search panel is expanded, or whenever pbWithCallUpdateDatas
    ''' is True.
    ''' </summary>
    Private Sub ResetSearchFilters(ByVal pbUpdateData As Boolean, ByVal pbWithCallUpdateDatas As Boolean)
        Try
            If Not BddMod.GetXml_KeyBoolean(BddMod.XmlDocReference, AddressVariable.cst_XmlTitle_SearchCollapsed, AddressBook.cst_MediumName) _
            OrElse pbWithCallUpdateDatas Then
                ' While the flag is set, handlers that check bGlobalInProgress, such as
                ' SetCellToolTipText, return early during the burst of control changes. The Catch
                ' block clears the flag if a reset throws.
                AddressVariable.bGlobalInProgress = True

                TextBox.Text = String.Empty
                CB_Ticked.SelectedIndex = -1
                CB_Classification.SelectedIndex = -1
                AddressBookSetting.iClassification = 0
                CB_MailingList.SelectedIndex = -1
                CB_BirthDay.SelectedIndex = -1
                CB_Country.SelectedIndex = -1
                AddressBookSetting.stCountry = String.Empty

                AddressVariable.bGlobalInProgress = False
            End If

            ' The filter is reapplied only for pbUpdateData True with pbWithCallUpdateDatas False.
            ' For example, (True, True) clears the controls but does not call ApplyFilterAndSort.
            If pbUpdateData AndAlso Not pbWithCallUpdateDatas Then ApplyFilterAndSort()

        Catch ex As Exception
            AddressVariable.bGlobalInProgress = False
            BddMod.oMsg.ShowDialog(ex.Message & System.Environment.NewLine & ex.StackTrace, AddressBook.cst_MediumName, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

End Class
