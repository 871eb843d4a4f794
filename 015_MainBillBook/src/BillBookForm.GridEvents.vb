' Handles grid and menu events for the bill book form. It builds tooltips for the transaction grid
' from the sT_TC table of oDataSetMain, reading the table row at the same index as the grid row.
' It also opens the transaction form on a cell click, re-sorts the grid and saves the sort choice
' on header clicks, sets menu states before a menu opens, and starts the adding of a periodic
' transaction. Several handlers ask the account plugin for the checked account holders and use a
' blank AccountHolder unless exactly one is checked. BillBookVariable.bGlobalInProgress is shared
' state: it is raised around programmatic checkbox changes, and tooltip building checks it.
' Unexpected errors are shown in a dialog with the stack trace and are not rethrown.
Imports GesFineBdd.BddMod
Imports GesFineClass
Imports MainBillBook.BillBookSetting
Imports System.IO

Partial Public Class BillBookForm
    Inherits System.Windows.Forms.Form

#Region "Event Form"


    ''' <summary>
    ''' Supplies tooltip text for a transaction grid cell, with the branch chosen by column index.
    ''' When no branch sets ToolTipText, the grid keeps its default. Encrypted fields are decrypted
    ''' with an EncryptData keyed from Get_StringId(0, ...) and the row's sC_IdMTh value. A failed
    ''' decrypt shows the sL_Plugin_crypted text instead of raising an error.
    ''' </summary>
    Private Sub ShowCellToolTip(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellToolTipTextNeededEventArgs)
        Dim drV As DataRow, dS As String, strReturn As String, StampValue As EncryptData
        Dim eTypeTC As TCType, InvValue As EncryptData
        Dim AddVAth As Address, AddVStr As String, EncryptValue As EncryptData
        Try
            ' Nothing is built while the global in-progress flag is set; AddPeriodicTransaction
            ' raises that flag around its checkbox change.
            If Not BillBookVariable.bGlobalInProgress Then
                ' Rejects header cells, which have index -1, and grid rows at or past the table's
                ' row count, so Rows(e.RowIndex) below stays in range.
                If e.RowIndex >= 0 AndAlso e.ColumnIndex >= 0 AndAlso
                    oDataSetMain.Tables(sT_TC) IsNot Nothing AndAlso
                    e.RowIndex < oDataSetMain.Tables(sT_TC).Rows.Count Then
                    Select Case e.ColumnIndex
                        Case GetLinkTypeColumn.Index
                            drV = oDataSetMain.Tables(sT_TC).Rows(e.RowIndex)
                            ' A schedule type of 2 selects the scheduled/repeating pair of texts.
                            ' Any other value, or null, selects the potential/occasional pair.
                            If drV.Item(sC_planifier_Istype) IsNot DBNull.Value Then
                                If CInt(drV.Item(sC_planifier_Istype)) = 2 Then
                                    dS = oRM.GetString(sL_Transaction_Scheduled)
                                    strReturn = oRM.GetString(sL_Transaction_Repeative)
                                Else
                                    dS = oRM.GetString(sL_Transaction_Potential)
                                    strReturn = oRM.GetString(sL_Transaction_Occasional)
                                End If
                            Else
                                dS = oRM.GetString(sL_Transaction_Potential)
                                strReturn = oRM.GetString(sL_Transaction_Occasional)
                            End If
                            ' The first text of the pair is shown while the end date is null or
                            ' still ahead, the second once the end date is today or earlier. For
                            ' example, type 2 with yesterday's end date shows the repeating text;
                            ' with tomorrow's end date it shows the scheduled text.
                            If drV.Item(sC_dateend) IsNot DBNull.Value Then
                                If CDate(drV.Item(sC_dateend)) <= Date.Today Then
                                    e.ToolTipText = strReturn
                                Else
                                    e.ToolTipText = dS
                                End If
                            Else
                                e.ToolTipText = dS
                            End If
                        Case GetMarkerColumn.Index
                            drV = oDataSetMain.Tables(sT_TC).Rows(e.RowIndex)
                            e.ToolTipText = Get_stMarkerFromTC(CInt(drV.Item(sC_Account)), TCorTCPorTSO.TC, Nothing)
                        Case GetBudgetColumn.Index
                            drV = oDataSetMain.Tables(sT_TC).Rows(e.RowIndex)
                            ' Finds the account holder row by primary key using the transaction's
                            ' account id; when no row is found, no tooltip is set.
                            Dim rowMethpmt As DataRow = oDataSetMain.Tables(sT_AccountHolders).Rows.Find(CInt(drV.Item(sC_Account)))
                            If rowMethpmt IsNot Nothing Then
                                ' The sender stamp is always shown. The receiver stamp is added on
                                ' a new line only when it is not null, and each decrypt failure is
                                ' replaced on its own.
                                StampValue = New EncryptData(Get_StringId(0, Integer.MaxValue), Get_StringId(CInt(drV.Item(sC_IdMTh)), Integer.MaxValue))
                                Try
                                    strReturn = StampValue.DecryptData(rowMethpmt.Item(sC_SenderStamp).ToString)
                                Catch ex As Exception
                                    strReturn = oRM.GetString(sL_Plugin_crypted)
                                End Try
                                If rowMethpmt.Item(sC_RecStamp) IsNot DBNull.Value Then
                                    Try
                                        strReturn = strReturn & System.Environment.NewLine & StampValue.DecryptData(rowMethpmt.Item(sC_RecStamp).ToString)
                                    Catch ex As Exception
                                        strReturn = strReturn & System.Environment.NewLine & oRM.GetString(sL_Plugin_crypted)
                                    End Try
                                End If
                                e.ToolTipText = strReturn
                            End If
                        Case GetKindTcColumn.Index
                            drV = oDataSetMain.Tables(sT_TC).Rows(e.RowIndex)
                            InvValue = New EncryptData(Get_StringId(0, Integer.MaxValue), Get_StringId(CInt(drV.Item(sC_IdMTh)), Integer.MaxValue))
                            eTypeTC = CInt(drV.Item(sC_TypeTC))
                            Select Case eTypeTC
                                ' Only the transfer, one-off transfer and cession kinds show the
                                ' decrypted criterion. Other kinds, and an empty or null
                                ' criterion, leave the tooltip unset.
                                Case TCType.Virement, TCType.VirementPonctuel, TCType.Cession
                                    If drV.Item(sC_critere) IsNot DBNull.Value AndAlso drV.Item(sC_critere).ToString <> String.Empty Then
                                        Try
                                            e.ToolTipText = InvValue.DecryptData(drV.Item(sC_critere).ToString)
                                        Catch ex As Exception
                                            e.ToolTipText = oRM.GetString(sL_Plugin_crypted)
                                        End Try
                                    End If
                            End Select
                        Case GetNoteColumn.Index
                            drV = oDataSetMain.Tables(sT_TC).Rows(e.RowIndex)
                            ' The category caption is only tested on the transaction row; the text
                            ' shown comes from the sT_categorie row found by sC_idCatVir.
                            If drV.Item(sC_IntituleCategorie) IsNot DBNull.Value AndAlso drV.Item(sC_IntituleCategorie).ToString <> String.Empty Then
                                Dim rowCat As DataRow = oDataSetMain.Tables(sT_categorie).Rows.Find(CInt(drV.Item(sC_idCatVir)))
                                If rowCat IsNot Nothing Then
                                    e.ToolTipText = rowCat.Item(sC_IntituleCategorie).ToString
                                End If
                            End If
                        Case GetLinkColumn.Index
                            drV = oDataSetMain.Tables(sT_TC).Rows(e.RowIndex)
                            EncryptValue = New EncryptData(Get_StringId(0, Integer.MaxValue), Get_StringId(CInt(drV.Item(sC_IdMTh)), Integer.MaxValue))
                            If drV.Item(sC_comment) IsNot DBNull.Value AndAlso drV.Item(sC_comment).ToString <> String.Empty Then
                                Try
                                    e.ToolTipText = EncryptValue.DecryptData(drV.Item(sC_comment).ToString)
                                Catch ex As Exception
                                    e.ToolTipText = oRM.GetString(sL_Plugin_crypted)
                                End Try
                            End If
                        Case GetDateDispoColumn.Index
                            drV = oDataSetMain.Tables(sT_TC).Rows(e.RowIndex)
                            ' Rule for the late tooltip. If the transaction date is still ahead,
                            ' it is late only when the paid date is on or after that date.
                            ' Otherwise a null paid date counts as today, and the row is late when
                            ' the paid date is after today and either there is no end date or the
                            ' end date is still ahead. For example, with today the 10th,
                            ' transaction date the 5th, paid the 12th and no end date, the tooltip
                            ' shows late.
                            Dim dDateFrom As Date = CDate(drV.Item(sC_dateTC))
                            If Date.Today < dDateFrom Then
                                If drV.Item(sC_datePaid) IsNot DBNull.Value AndAlso CDate(drV.Item(sC_datePaid)) >= dDateFrom Then
                                    e.ToolTipText = oRM.GetString(sL_InRetard)
                                End If
                            Else
                                Dim dDatePaid As Date
                                If drV.Item(sC_datePaid) IsNot DBNull.Value Then
                                    dDatePaid = CDate(drV.Item(sC_datePaid))
                                Else
                                    dDatePaid = Date.Today
                                End If
                                If drV.Item(sC_dateend) IsNot DBNull.Value Then
                                    Dim dDateEEnd As Date = CDate(drV.Item(sC_dateend))
                                    If Date.Today < dDateEEnd Then
                                        If Date.Today < dDatePaid Then
                                            e.ToolTipText = oRM.GetString(sL_InRetard)
                                        End If
                                    End If
                                ElseIf Date.Today < dDatePaid Then
                                    e.ToolTipText = oRM.GetString(sL_InRetard)
                                End If
                            End If
                        Case GetCategoryColumn.Index
                            drV = oDataSetMain.Tables(sT_TC).Rows(e.RowIndex)
                            ' Skips only a universal-kind row whose category id and amount are
                            ' both zero.
                            If CInt(drV.Item(sC_TypeTC)) <> TCType.Universal OrElse
                                CInt(drV.Item(sC_idCatVir)) <> 0 OrElse
                                CDec(drV.Item(sC_Amount)) <> 0 Then
                                Dim bIsDepense As Boolean
                                Dim dVal As Decimal = CDec(drV.Item(sC_Amount))
                                ' A negative amount gives bIsDepense False, and zero or more gives
                                ' True. The value is passed straight to the split tooltip builder.
                                If dVal < 0 Then
                                    bIsDepense = False
                                ElseIf dVal >= 0 Then
                                    bIsDepense = True
                                End If
                                ' The tooltip is built only when the category split plugin is
                                ' available. Its control is cast to TreeView, and a failed cast
                                ' lands in the outer Catch.
                                Dim resultCheck As Object = Get_Plugin(sPN_repartcategories, False)
                                If resultCheck IsNot Nothing Then
                                    Dim iPlugin As PluginUIInterface.IPlugin = CType(resultCheck, PluginUIInterface.IPlugin)
                                    Dim treeCategories = CType(iPlugin.ReturnControlOfItems(), TreeView)
                                    e.ToolTipText = Get_stCatRepartToolTipFromTC(treeCategories, CInt(drV.Item(sC_Account)), bIsDepense,
                                                                                 TCorTCPorTSO.TC, A_NbDecimalMax, A_NbDecimalDisplay)
                                End If
                            End If
                        Case GetPaymentModeColumn.Index
                            drV = oDataSetMain.Tables(sT_TC).Rows(e.RowIndex)
                            If drV.Item(sC_IdAddressVirement) IsNot DBNull.Value Then
                                Dim rowAdd As DataRow = oDataSetMain.Tables(sT_address).Rows.Find(CInt(drV.Item(sC_IdAddressVirement)))
                                If rowAdd IsNot Nothing Then
                                    AddVAth = Get_AddressFromDataRow(rowAdd, True)
                                    AddVStr = String.Empty
                                    If rowAdd.Item(sC_mailAd) IsNot DBNull.Value Then
                                        ' Unlike the other branches, the decryption key here comes
                                        ' from a column of the address row, not from the
                                        ' transaction's sC_IdMTh.
                                        EncryptValue = New EncryptData(Get_StringId(0, Integer.MaxValue), Get_StringId(CInt(rowAdd.Item(StringLookup.ao(-1841037228))), Integer.MaxValue))
                                        Try
                                            AddVStr = EncryptValue.DecryptData(rowAdd.Item(sC_mailAd).ToString)
                                        Catch ex As Exception
                                            AddVStr = oRM.GetString(sL_Plugin_crypted)
                                        End Try
                                    End If
                                    ' When the address has no mail value, AddVStr stays empty, so
                                    ' only the parsed address goes into the tooltip.
                                    e.ToolTipText = Get_AddressTooltip(AddVAth, AddVStr)
                                End If
                            End If
                    End Select
                End If
            End If
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & System.Environment.NewLine &
                            ex.StackTrace, sError, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the transaction form in TC mode whatever cell was clicked; the event arguments are not
    ''' read.
    ''' </summary>
    Private Sub HandleCellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs)
        OpenTransactionForm(FormType.TC)
    End Sub

    ''' <summary>
    ''' Acts only on columns whose sort mode is programmatic; clicks on other columns are left to
    ''' the grid.
    ''' </summary>
    Private Sub HandleHeaderSortClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs)
        Dim sNameConfigFile As String
        Try
            If GetMainGrid.Columns(e.ColumnIndex).SortMode = DataGridViewColumnSortMode.Programmatic Then
                ' Sends the refresh-display plugin the sort-data message first, then sets the
                ' glyph, saves the sort, and refreshes the grid.
                Run_SubStaticFromPlugin(Path.Combine(My.Application.Info.DirectoryPath, sD_Plugin), sN_Plugin,
                                        sFN_RefreshDisplay, New Object() {oRM.GetString(sL_Plugin_Tooltip_SortData),
                                        True})
                DGV_Set_ColumnWithGlyph(GetMainGrid, e.ColumnIndex)
                sNameConfigFile = GetXml_KeyString(XmlDocReference, sN_TreeViewMain, sError)
                ' The glyph direction is read after DGV_Set_ColumnWithGlyph has run, so the stored
                ' direction matches the glyph that call just set. The config file name is read
                ' from the reference XML and written back after saving.
                DGV_Set_DisplayColumnSort(GetMainGrid.Columns, sNameConfigFile, e.ColumnIndex,
                                          GetMainGrid.Columns.Item(e.ColumnIndex).HeaderCell.SortGlyphDirection)
                SetXml_KeyValue(sN_TreeViewMain, sNameConfigFile, sError)

                ' Raised before the refresh below, so it is already set when
                ' RefreshTransactionGrid runs.
                bOnlySortData = True

                ' Keeps the blank holder when zero or several accounts are checked; only a single
                ' checked account is used.
                Dim oAccountH As New AccountHolder
                Dim oIPlug As PluginUIInterface.IPlugin = Get_Plugin(sN_plugin_account, True)
                Dim arrHold As AccountHolder() = oIPlug.ReturnCheckedItem(Nothing)
                If arrHold IsNot Nothing AndAlso arrHold.Length = 1 Then
                    oAccountH = arrHold(0)
                End If
                RefreshTransactionGrid(oAccountH)

            End If
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & System.Environment.NewLine &
                            ex.StackTrace, sL_ErrorValue, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub


    Private Sub OnDropDownClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripDropDownClosedEventArgs)
        ' Processes pending window messages once a dropdown has closed.
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Runs as a menu is about to open and never cancels it. It mirrors the archived checkbox, the
    ''' synthesis grid's visibility and the search panel's collapsed state into the check marks of
    ''' the matching menu items.
    ''' </summary>
    Private Sub UpdateToolbarState(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs)
        Dim oEnum As IEnumerator, RowFocus As DataRow, oDGVR As DataGridViewRow
        Dim indexRow As Integer
        Try
            If GetArchivedDisplayCheckBox.Checked Then
                GetShowArchivedMenu.Image = oIcon.ImageList_generic.Images.Item(i_generic_ok)
                GetShowArchivedMenu.CheckState = CheckState.Checked
            Else
                GetShowArchivedMenu.Image = Nothing
                GetShowArchivedMenu.CheckState = CheckState.Unchecked
            End If
            If GetSynthesisGrid.Visible Then
                GetSynthesisMenu.CheckState = CheckState.Checked
            Else
                GetSynthesisMenu.CheckState = CheckState.Unchecked
            End If
            If GetSearchSplit.Panel1Collapsed Then
                GetSearchMenu.CheckState = CheckState.Unchecked
            Else
                GetSearchMenu.CheckState = CheckState.Checked
            End If

            ' Each selected row overwrites the check menu state, so it ends as the check value of
            ' the last row enumerated.
            oEnum = GetMainGrid.SelectedRows.GetEnumerator
            If GetMainGrid.SelectedRows.Count > 0 Then
                While oEnum.MoveNext
                    oDGVR = CType(oEnum.Current, DataGridViewRow)
                    If CBool(oDGVR.Cells.Item(GetCheckColumn.Name).Value) Then
                        GetCheckMenu.CheckState = CheckState.Checked
                    Else
                        GetCheckMenu.CheckState = CheckState.Unchecked
                    End If
                End While

                GetCheckMenu.Enabled = True
                GetModifyMenu.Enabled = True
                GetCopyMenu.Enabled = True
                GetDeleteMenu.Enabled = True

                RowFocus = DGV_Get_DataRowSelected(GetMainGrid, sT_TC, indexRow)
                ' Modify-associated is enabled only when the focused row has a non-null schedule
                ' type other than 1 and a parent transaction id above 0.
                If RowFocus IsNot Nothing AndAlso RowFocus.Item(sC_planifier_Istype) IsNot DBNull.Value AndAlso
                    CInt(RowFocus.Item(sC_planifier_Istype)) <> 1 AndAlso
                    RowFocus.Item(sC_TCParent) IsNot DBNull.Value AndAlso CInt(RowFocus.Item(sC_TCParent)) > 0 Then
                    GetModifyAssociatedMenu.Enabled = True
                Else
                    GetModifyAssociatedMenu.Enabled = False
                End If
            Else
                ' With no selection, the four row actions are disabled, while the
                ' modify-associated item keeps whatever enabled state it had before.
                GetCheckMenu.Enabled = False
                GetModifyMenu.Enabled = False
                GetCopyMenu.Enabled = False
                GetDeleteMenu.Enabled = False
            End If
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & System.Environment.NewLine &
                            ex.StackTrace, sError, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Adds a periodic transaction to the single checked account. It first calls a plugin function
    ''' whose integer result must be positive; otherwise a no-plugin message is shown and nothing is
    ''' added.
    ''' </summary>
    Private Sub AddPeriodicTransaction()
        Dim iResult As Integer, arrHold As AccountHolder(), oAccountH As AccountHolder
        Dim oFormTCP As F_TCP, oTransP As TransactionPeriodic
        Try
            iResult = CInt(Run_FunctionStaticFromPlugin(Path.Combine(Path.Combine(My.Application.Info.DirectoryPath, StringLookup.ao(-1841034622)), StringLookup.ao(-1841034681)),
                                                        StringLookup.ao(-1841034576), StringLookup.ao(-1841034660), Nothing))
            If iResult > 0 Then
                oAccountH = New AccountHolder
                Dim oIPlug As PluginUIInterface.IPlugin = Get_Plugin(sN_plugin_account, True)
                arrHold = oIPlug.ReturnCheckedItem(Nothing)
                If arrHold IsNot Nothing AndAlso arrHold.Length = 1 Then
                    oAccountH = arrHold(0)
                End If
                ' Group account holders are refused with an assistant message, so a periodic
                ' transaction is only attached to a non-group holder.
                If oAccountH.Kind <> AType.Group Then
                    oTransP = New TransactionPeriodic
                    oTransP.iIdAccount = oAccountH.iIdAccount
                    oFormTCP = New F_TCP
                    oFormTCP.eFormType = FormType.Add
                    oFormTCP.oHandleParent = Me.Handle
                    ' F_TCP.Add works on oTransP, and its bArchived value is read afterwards to
                    ' decide the display change.
                    oFormTCP.Add(oTransP)
                    Application.DoEvents()
                    ' When the new transaction is archived but archived rows are hidden, archived
                    ' display is turned on. The flag is raised meanwhile, so handlers that check
                    ' it, such as ShowCellToolTip, do no work during the change.
                    If oTransP.bArchived AndAlso Not GetArchivedDisplayCheckBox.Checked Then
                        BillBookVariable.bGlobalInProgress = True
                        GetArchivedDisplayCheckBox.Checked = True
                        BillBookVariable.bGlobalInProgress = False
                    End If
                    ' Refreshes all plugin data after the add, even when the archived display was
                    ' left unchanged.
                    Update_PluginData(RefreshType.All, String.Empty)
                Else
                    oMsg.ShowDialog(oRM.GetString(StringLookup.ao(-1841021040)), oRM.GetString(sL_Assistant), MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                End If
            Else
                oMsg.ShowDialog(oRM.GetString(sL_Form_TC_NoAnyPlugin), oRM.GetString(sL_Assistant), MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
            End If
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & System.Environment.NewLine &
                            ex.StackTrace, sError, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

#End Region

End Class
