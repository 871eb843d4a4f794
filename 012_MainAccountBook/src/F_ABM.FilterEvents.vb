' Handles the account book form's menu and filter events: a transfer action, a price update for
' the selected grid row, two refresh commands, and the filter controls for dates, account, payment
' type, bank statement and check book. Each filter handler returns early while
' AccountBookVariable.bGlobalInProgress is set. Otherwise it saves or adjusts a setting, takes the
' checked account holder from the "AccountHolder" plugin, and calls AccountBookLoadOldFutur with
' it. The date pickers share bDatePickerUserChanged with focus handlers that attach and detach a
' user-change handler. bGlobalInProgress is raised around programmatic combo changes so that the
' handlers those changes trigger return at once.
Imports GesFineBdd
Imports PluginUIInterface

Partial Class F_ABM
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Does nothing unless some payment or future row has Id = 0. The transfer plugin's form
    ''' returns iRet, where 0 means no action. Once the user confirms, the UIDs of Id = -2 rows that
    ''' meet the link condition are collected from both tables, and an SQL batch rewrites the Id of
    ''' those rows in PaymentFutur.
    ''' </summary>
    Private Sub Transfer_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            Dim DtrsP, DtrsF As DataRow()
            ' Both counts appear in the confirmation dialog. If both are zero, the whole handler
            ' is skipped.
            DtrsF = BddMod.oDataSetMain.Tables(BddMod.TABLE_FUTUR).Select("Id = 0")
            DtrsP = BddMod.oDataSetMain.Tables(BddMod.TABLE_PAYMENT).Select("Id = 0")
            If ((DtrsF.Length + DtrsP.Length) > 0) Then
                ' If the plugin cannot be obtained (Nothing), the click does nothing.
                Dim oPlugin As Object = BddMod.Get_Plugin("PluginAccountBook_Transfer", True)
                If (oPlugin IsNot Nothing) Then
                    Dim tv As TreeView = CType(CType(oPlugin, IPlugin).ReturnControlOfItems, TreeView)
                    ' The plugin's own items tree is passed back into OpenForm2. Its result is
                    ' converted with CInt, so a non-numeric return throws and reaches the catch
                    ' block.
                    Dim iRet As Integer = CInt(CType(oPlugin, IPlugin).OpenForm2(BddMod.MarkerType.ManageSearch, Me.Handle, New Object() {tv}))
                    If (iRet <> 0) Then
                        Application.DoEvents()
                        ' Button2 is the default, so pressing Enter answers No and nothing is
                        ' written.
                        If BddMod.oMsg.ShowDialog(BddMod.oRM.GetString("General_Add") & Environment.NewLine & BddMod.oRM.GetString("Transfer_ConfirmAdd") & Environment.NewLine & vbTab & vbTab & "- " & BddMod.oRM.GetString("Menu_tsmi_payment") & vbTab & vbTab & BddMod.vbTabEx(1) & DtrsP.Length & Environment.NewLine & vbTab & vbTab & "- " & BddMod.oRM.GetString("Menu_tsmi_futur") & vbTab & vbTab & BddMod.vbTabEx(1) & DtrsF.Length, BddMod.oRM.GetString("Menu_Transfer"), MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                            Application.DoEvents()
                            ' The static SetInProgress method is loaded from the transfer DLL in
                            ' the executable's folder. Here it receives the localized in-progress
                            ' message and True.
                            BddMod.Run_SubStaticFromPlugin(IO.Path.Combine(My.Application.Info.DirectoryPath, "PluginAccountBook_Transfer.dll"), "Transfer_Modules.Transfer", "SetInProgress", New Object() {BddMod.oRM.GetString("Msg_Add_In_Progress"), True})
                            Dim DtrA() As DataRow
                            ' These are the rows that already carry the Id returned by the plugin.
                            DtrA = BddMod.oDataSetMain.Tables(BddMod.TABLE_PAYMENT_FUTUR).Select("Id = " & iRet)
                            Dim Link As String
                            Link = BddMod.Get_SQLWhereFromDataRow("UID", DtrA, False)
                            ' If the helper returns an empty string, the Select expressions below
                            ' would end in a dangling "AND". The fallback "Link = 0" keeps them
                            ' complete.
                            If (Link = String.Empty) Then Link = "Link = 0"
                            ' Collects UID strings from both tables, future rows first and then
                            ' payment rows, in DateTransfer order within each table.
                            Dim udDtrAList As New ArrayList

                            DtrsF = BddMod.oDataSetMain.Tables(BddMod.TABLE_FUTUR).Select("Id = -2 AND " & Link & " ORDER BY DateTransfer")
                            If DtrsF.Length > 0 Then
                                Dim sDtrsF As String = BddMod.Get_SQLWhereFromDataRow("UID", DtrsF, False)
                                ' The helper's result is split on commas, so each comma-separated
                                ' piece becomes one entry.
                                Dim arr As String() = sDtrsF.Split(CChar(","))
                                For i As Integer = 0 To arr.Length - 1
                                    udDtrAList.Add(arr(i))
                                Next
                                ' The payment query is the same in both branches. Payment UIDs are
                                ' therefore collected whether or not any future rows matched.
                                DtrsP = BddMod.oDataSetMain.Tables(BddMod.TABLE_PAYMENT).Select("Id = -2 AND " & Link & " ORDER BY DateTransfer")
                                If DtrsP.Length > 0 Then
                                    Dim sDtrsP As String = BddMod.Get_SQLWhereFromDataRow("UID", DtrsP, False)
                                    arr = sDtrsP.Split(CChar(","))
                                    For i As Integer = 0 To arr.Length - 1
                                        udDtrAList.Add(arr(i))
                                    Next
                                End If
                            Else
                                DtrsP = BddMod.oDataSetMain.Tables(BddMod.TABLE_PAYMENT).Select("Id = -2 AND " & Link & " ORDER BY DateTransfer")
                                If DtrsP.Length > 0 Then
                                    Dim sDtrsP As String = BddMod.Get_SQLWhereFromDataRow("UID", DtrsP, False)
                                    Dim arr As String() = sDtrsP.Split(CChar(","))
                                    For i As Integer = 0 To arr.Length - 1
                                        udDtrAList.Add(arr(i))
                                    Next
                                End If
                            End If

                            ' Example with iRet = 7 and UIDs 10 and 12: two statements, "UPDATE
                            ' PaymentFutur Set Id=7 WHERE UID=10; " and "...UID=12; ", each on a
                            ' new line. Any iRet below zero takes the Else branch and gives a
                            ' single "UPDATE PaymentFutur Set Id=0 WHERE UID IN (10,12); ".
                            Dim sQuery As String = String.Empty
                            If (iRet > 0) Then
                                For i As Integer = 0 To udDtrAList.Count - 1
                                    sQuery &= Environment.NewLine & "UPDATE PaymentFutur Set Id=" & CStr(iRet) & " WHERE UID=" & udDtrAList.Item(i).ToString & "; "
                                Next
                            Else
                                Dim uids As String = String.Empty
                                For i As Integer = 0 To udDtrAList.Count - 1
                                    ' Joins the UIDs with commas and no trailing separator, so
                                    ' "10", "12" becomes "10,12".
                                    If uids = String.Empty Then
                                        uids = udDtrAList.Item(i).ToString
                                    Else
                                        uids &= "," & udDtrAList.Item(i).ToString
                                    End If
                                Next
                                ' When no UIDs were collected, sQuery stays empty and the
                                ' no-update path below runs.
                                If uids <> String.Empty Then
                                    sQuery = "UPDATE PaymentFutur Set Id=0 WHERE UID IN (" & uids & "); "
                                End If
                            End If

                            Dim sRes As String = String.Empty
                            If (sQuery <> String.Empty) Then
                                ' On failure, the text returned in sRes is shown. Execution then
                                ' continues to the refresh either way.
                                If Not BddMod.ExecuteSQLNonQuery(sQuery, BddMod.oConnection, True, False, True, Nothing, sRes) Then
                                    BddMod.oMsg.ShowDialog(BddMod.oRM.GetString("Msg_Error") & Environment.NewLine & Environment.NewLine & sRes, "Add", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                End If
                                ' Refresh and the "General" plugin notice run whether the SQL
                                ' succeeded or failed.
                                Refresh(BddMod.RefreshType.None)
                                BddMod.Update_PluginDone("General")
                            Else
                                ' With nothing to update, SetInProgress is called again, with only
                                ' the single True argument.
                                BddMod.Run_SubStaticFromPlugin(IO.Path.Combine(My.Application.Info.DirectoryPath, "PluginAccountBook_Transfer.dll"), "Transfer_Modules.Transfer", "SetInProgress", New Object() {True})
                            End If
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            ' Any exception from the plugin calls, casts or Select expressions is shown with its
            ' stack trace. The method then returns.
            BddMod.oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "General", MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Recalculates the price of the selected row in the grid chosen by focus. It passes the row's
    ''' UID, its table and the account holder of its IdAccount to Update_Price, then repaints that
    ''' row's price cell.
    ''' </summary>
    Private Sub UpdatePrice_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim iColumnId, iRow As Integer
        Try
            Dim iColumn As Integer, sTable As String, DGV As DataGridView
            ' The grid is chosen by focus. Only when PaymentGrid has focus is
            ' TABLE_PAYMENT used; in every other case, including when neither grid has focus,
            ' TABLE_FUTUR is used.
            If PaymentGrid.Focused Then
                DGV = PaymentGrid
                sTable = BddMod.TABLE_PAYMENT
                iColumnId = PaymentIdColumn.Index
                iColumn = PaymentPriceColumn.Index
            Else
                DGV = FuturGrid
                sTable = BddMod.TABLE_FUTUR
                iColumnId = FuturIdColumn.Index
                iColumn = FuturPriceColumn.Index
            End If
            ' iRow is passed in here and then used as the row to repaint. If no row is selected
            ' (Nothing), nothing is changed.
            Dim DrA As DataRow = BddMod.DGV_Get_DataRowSelected(DGV, sTable, iRow)
            If DrA IsNot Nothing Then
                ' The account is looked up from the row's own IdAccount, not from the account
                ' filter.
                Dim iAccountHolder As BddMod.AccountHolder = BddMod.Get_AccountData(CInt(DrA.Item("IdAccount")))
                Update_Price(CInt(DrA.Item("UID")), True, sTable, iAccountHolder)
                ' Only the price cell is redrawn. The grid is not reloaded.
                DGV.UpdateCellValue(iColumn, iRow)
            End If
        Catch ex As Exception
            BddMod.oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "General", MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' These two handlers differ only in the Boolean passed to Refresh.
    ''' </summary>
    Private Sub RefreshTrue_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Refresh(True)
    End Sub

    Private Sub RefreshFalse_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Refresh(False)
    End Sub

    ''' <summary>
    ''' Saves the chosen minimum-date option and recomputes DateMinPicker from it, with
    ''' DateMaxPicker passed in as well, then reloads for the checked account.
    ''' </summary>
    Private Sub DateMin_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            If (Not AccountBookVariable.bGlobalInProgress) Then
                ' The combo value is stored as an integer under XCB_DateMin in the "General"
                ' section. A non-numeric value throws and is shown by the catch block.
                BddMod.SetXml_KeyValue(BddMod.XCB_DateMin, CInt(DateMinCombo.SelectedValue), "General")
                BddMod.Get_DateMinDTP(DateMinPicker, CType(DateMinCombo.SelectedValue, BddMod.CalendarDateMinFromDateMax), DateMaxPicker, AccountBookVariable.bGlobalInProgress, False)
                ' Acc stays a new, empty AccountHolder unless exactly one account is checked. For
                ' example, two checked accounts or none both reload with the empty holder.
                Dim Acc As New BddMod.AccountHolder
                Dim Plugin As IPlugin = BddMod.Get_Plugin("AccountHolder", True)
                Dim sItem As String = Nothing
                ' A Nothing result from ReturnCheckedItem leaves Acc at its default.
                Dim sAcc As BddMod.AccountHolder() = CType(Plugin.ReturnCheckedItem(sItem), BddMod.AccountHolder())
                If (sAcc IsNot Nothing) Then
                    If (sAcc.Length = 1) Then
                        Acc = sAcc(0)
                    End If
                End If
                AccountBookLoadOldFutur(Acc)
            End If
        Catch ex As Exception
            BddMod.oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "General", MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Like the minimum handler, but Get_DateMaxDTP receives both combo values, cast to their own
    ''' enum types.
    ''' </summary>
    Private Sub DateMax_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            If (Not AccountBookVariable.bGlobalInProgress) Then
                BddMod.SetXml_KeyValue(BddMod.XCB_DateMax, CInt(DateMaxCombo.SelectedValue), "General")
                BddMod.Get_DateMaxDTP(DateMinPicker, CType(DateMinCombo.SelectedValue, BddMod.CalendarDateMinFromDateMax), DateMaxPicker, CType(DateMaxCombo.SelectedValue, BddMod.CalendarDateMaxFromToday), AccountBookVariable.bGlobalInProgress, False)
                Dim Acc As New BddMod.AccountHolder
                Dim Plugin As IPlugin = BddMod.Get_Plugin("AccountHolder", True)
                Dim sItem As String = Nothing
                Dim sAcc As BddMod.AccountHolder() = CType(Plugin.ReturnCheckedItem(sItem), BddMod.AccountHolder())
                If (sAcc IsNot Nothing) Then
                    If (sAcc.Length = 1) Then
                        Acc = sAcc(0)
                    End If
                End If
                AccountBookLoadOldFutur(Acc)
            End If
        Catch ex As Exception
            BddMod.oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "General", MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' bDatePickerUserChanged is set by user changes and on focus. Each picker ValueChanged handler reloads only while
    ''' bDatePickerUserChanged is true, then clears it, so a second ValueChanged without new user input does nothing.
    ''' </summary>
    Private bDatePickerUserChanged As Boolean
    ''' <summary>
    ''' Runs only for a user change that is not programmatic. It resets the minimum combo to its
    ''' first entry, clears the saved minimum when the picker is unchecked, and reloads once.
    ''' </summary>
    Private Sub DateMinPicker_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            If (Not AccountBookVariable.bGlobalInProgress) AndAlso bDatePickerUserChanged Then
                ' Raised so that the combo change on the next line re-enters
                ' DateMin_SelectedValueChanged and returns without saving or recomputing the
                ' picker.
                AccountBookVariable.bGlobalInProgress = True
                DateMinCombo.SelectedIndex = 0
                DateMinCombo.Invalidate()
                If (Not DateMinPicker.Checked) Then
                    BddMod.SetXml_KeyValue(BddMod.XCB_DateMin, 0, "General")
                End If
                ' Lowered before the reload, because the reload path is not inside the guarded
                ' section.
                AccountBookVariable.bGlobalInProgress = False
                Dim Acc As New BddMod.AccountHolder
                Dim Plugin As IPlugin = BddMod.Get_Plugin("AccountHolder", True)
                Dim sItem As String = Nothing
                Dim sAcc As BddMod.AccountHolder() = CType(Plugin.ReturnCheckedItem(sItem), BddMod.AccountHolder())
                If (sAcc IsNot Nothing) Then
                    If (sAcc.Length = 1) Then
                        Acc = sAcc(0)
                    End If
                End If
                AccountBookLoadOldFutur(Acc)
                ' Cleared only on success. After an exception the flag stays set, so the next
                ' ValueChanged still reloads.
                bDatePickerUserChanged = False
            End If
        Catch ex As Exception
            ' Resets the global flag, so that a failure between raising and lowering it does not
            ' leave every filter handler returning early.
            AccountBookVariable.bGlobalInProgress = False
            BddMod.oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "General", MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Mirrors the minimum-picker handler. It also recomputes DateMinPicker afterwards, with the
    ''' current minimum option and the new DateMaxPicker value.
    ''' </summary>
    Private Sub DateMaxPicker_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            If (Not AccountBookVariable.bGlobalInProgress) AndAlso bDatePickerUserChanged Then
                AccountBookVariable.bGlobalInProgress = True
                DateMaxCombo.SelectedIndex = 0
                DateMaxCombo.Invalidate()
                If (Not DateMaxPicker.Checked) Then
                    BddMod.SetXml_KeyValue(BddMod.XCB_DateMax, 0, "General")
                End If
                AccountBookVariable.bGlobalInProgress = False
                ' bGlobalInProgress is already false here, so the picker update is not guarded.
                BddMod.Get_DateMinDTP(DateMinPicker, CType(DateMinCombo.SelectedValue, BddMod.CalendarDateMinFromDateMax), DateMaxPicker, AccountBookVariable.bGlobalInProgress, False)
                Dim Acc As New BddMod.AccountHolder
                Dim Plugin As IPlugin = BddMod.Get_Plugin("AccountHolder", True)
                Dim sItem As String = Nothing
                Dim sAcc As BddMod.AccountHolder() = CType(Plugin.ReturnCheckedItem(sItem), BddMod.AccountHolder())
                If (sAcc IsNot Nothing) Then
                    If (sAcc.Length = 1) Then
                        Acc = sAcc(0)
                    End If
                End If
                AccountBookLoadOldFutur(Acc)
                bDatePickerUserChanged = False
            End If
        Catch ex As Exception
            AccountBookVariable.bGlobalInProgress = False
            BddMod.oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "General", MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' The flag is set only outside programmatic changes, so values set while bGlobalInProgress is
    ''' true never count as user edits.
    ''' </summary>
    Private Sub DateMinPicker_UserValueChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If (Not AccountBookVariable.bGlobalInProgress) Then bDatePickerUserChanged = True
    End Sub
    Private Sub DateMaxPicker_UserValueChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If (Not AccountBookVariable.bGlobalInProgress) Then bDatePickerUserChanged = True
    End Sub

    Private Sub DateMinPicker_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs)
        ' The user-change handler is attached only while the picker has focus, and LostFocus
        ' removes it. Focus also forces bDatePickerUserChanged and runs the handler once straight away.
        AddHandler DateMinPicker.ValueChanged, AddressOf DateMinPicker_UserValueChanged
        bDatePickerUserChanged = True
        ' The handler ignores sender and e, so Nothing is passed. Because the flag was just forced
        ' to true, gaining focus reloads at once unless a programmatic change is in progress.
        DateMinPicker_ValueChanged(Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' Same as the minimum picker; the reload here also recomputes DateMinPicker.
    ''' </summary>
    Private Sub DateMaxPicker_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs)
        AddHandler DateMaxPicker.ValueChanged, AddressOf DateMaxPicker_UserValueChanged
        bDatePickerUserChanged = True
        DateMaxPicker_ValueChanged(Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' RemoveHandler with the same AddressOf removes one attached instance of the handler.
    ''' </summary>
    Private Sub DateMinPicker_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs)
        RemoveHandler DateMinPicker.ValueChanged, AddressOf DateMinPicker_UserValueChanged
    End Sub

    Private Sub DateMaxPicker_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs)
        RemoveHandler DateMaxPicker.ValueChanged, AddressOf DateMaxPicker_UserValueChanged
    End Sub

    ''' <summary>
    ''' The KeyPress overloads call TB_KeyEnterToTab; the KeyDown overloads further down call
    ''' CB_KeyEnterToTab. EnterToTab1 and EnterToTab2 exist in both forms, told apart by their
    ''' event-args type.
    ''' </summary>
    Private Sub EnterToTab1(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        BddMod.TB_KeyEnterToTab(e)
    End Sub

    Private Sub EnterToTab2(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        BddMod.TB_KeyEnterToTab(e)
    End Sub

    ''' <summary>
    ''' Has no Try block, so an exception here reaches the caller.
    ''' </summary>
    Private Sub Account_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If (Not AccountBookVariable.bGlobalInProgress) Then
            ' The list position is saved, not the selected value.
            BddMod.SetXml_KeyValue(BddMod.XCB_TBAccount, AccountCombo.SelectedIndex, "General")

            Dim Acc As New BddMod.AccountHolder
            Dim Plugin As IPlugin = BddMod.Get_Plugin("AccountHolder", True)
            Dim sItem As String = Nothing
            Dim sAcc As BddMod.AccountHolder() = CType(Plugin.ReturnCheckedItem(sItem), BddMod.AccountHolder())
            If (sAcc IsNot Nothing) Then
                If (sAcc.Length = 1) Then
                    Acc = sAcc(0)
                End If
            End If
            AccountBookLoadOldFutur(Acc)
        End If
    End Sub

    ''' <summary>
    ''' The KeyEventArgs overloads hand every key event to CB_KeyEnterToTab.
    ''' </summary>
    Private Sub EnterToTab1(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        BddMod.CB_KeyEnterToTab(e)
    End Sub

    Private Sub EnterToTab2(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        BddMod.CB_KeyEnterToTab(e)
    End Sub

    Private Sub EnterToTab3(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        BddMod.CB_KeyEnterToTab(e)
    End Sub

    Private Sub EnterToTab4(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        BddMod.CB_KeyEnterToTab(e)
    End Sub

    Private Sub EnterToTab5(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        BddMod.CB_KeyEnterToTab(e)
    End Sub

    Private Sub EnterToTab6(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        BddMod.CB_KeyEnterToTab(e)
    End Sub

    ''' <summary>
    ''' Saves nothing. It only reloads for the checked account, and it has no Try block.
    ''' </summary>
    Private Sub Filter_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If (Not AccountBookVariable.bGlobalInProgress) Then
            Dim Acc As New BddMod.AccountHolder
            Dim Plugin As IPlugin = BddMod.Get_Plugin("AccountHolder", True)
            Dim sItem As String = Nothing
            Dim sAcc As BddMod.AccountHolder() = CType(Plugin.ReturnCheckedItem(sItem), BddMod.AccountHolder())
            If (sAcc IsNot Nothing) Then
                If (sAcc.Length = 1) Then
                    Acc = sAcc(0)
                End If
            End If
            AccountBookLoadOldFutur(Acc)
        End If
    End Sub

    ''' <summary>
    ''' Adjusts CheckBookKindCombo for some payment types, then reloads for the checked account.
    ''' </summary>
    Private Sub PaymentType_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            If (Not AccountBookVariable.bGlobalInProgress) Then
                ' Payment types 1, 2 and 14 set CheckBookKindCombo to 0, and 3 sets it to
                ' 1. Any other value leaves it as it is.
                Select Case CInt(PaymentTypeCombo.SelectedValue)
                    Case 1, 2, 14
                        CheckBookKindCombo.SelectedValue = 0
                    Case 3
                        CheckBookKindCombo.SelectedValue = 1
                End Select

                Dim Acc As New BddMod.AccountHolder
                Dim Plugin As IPlugin = BddMod.Get_Plugin("AccountHolder", True)
                Dim sItem As String = Nothing
                Dim sAcc As BddMod.AccountHolder() = CType(Plugin.ReturnCheckedItem(sItem), BddMod.AccountHolder())
                If (sAcc IsNot Nothing) Then
                    If (sAcc.Length = 1) Then
                        Acc = sAcc(0)
                    End If
                End If
                ' The reload runs for every payment type, including those that leave the kind
                ' unchanged.
                AccountBookLoadOldFutur(Acc)
            End If
        Catch ex As Exception
            BddMod.oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "General", MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' In multi-account mode no account is looked up, Acc stays empty and dBankStatement is
    ''' Date.MinValue. Otherwise the date comes from the combo.
    ''' </summary>
    Private Sub BankStatement_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            If (Not AccountBookVariable.bGlobalInProgress) Then
                Dim Acc As New BddMod.AccountHolder
                If (Not AccountBookSetting.EnableMultiAccount) Then
                    Dim Plugin As IPlugin = BddMod.Get_Plugin("AccountHolder", True)
                    Dim sItem As String = Nothing
                    Dim sAcc As BddMod.AccountHolder() = CType(Plugin.ReturnCheckedItem(sItem), BddMod.AccountHolder())
                    If (sAcc IsNot Nothing) Then
                        If (sAcc.Length = 1) Then
                            Acc = sAcc(0)
                        End If
                    End If
                    ' Both Nothing and DBNull are checked, because CDate on DBNull.Value throws.
                    ' Either one gives Date.MinValue.
                    If (BankStatementCombo.SelectedValue IsNot Nothing) AndAlso (BankStatementCombo.SelectedValue IsNot DBNull.Value) Then
                        AccountBookSetting.dBankStatement = CDate(BankStatementCombo.SelectedValue)
                    Else
                        AccountBookSetting.dBankStatement = Date.MinValue
                    End If
                Else
                    AccountBookSetting.dBankStatement = Date.MinValue
                End If
                AccountBookLoadOldFutur(Acc)
            End If
        Catch ex As Exception
            BddMod.oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "General", MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Refills CheckBookCombo for the checked account, using the current account book and the
    ''' reference XML value, before the reload.
    ''' </summary>
    Private Sub CheckBook_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            If (Not AccountBookVariable.bGlobalInProgress) Then
                Dim Acc As New BddMod.AccountHolder
                Dim Plugin As IPlugin = BddMod.Get_Plugin("AccountHolder", True)
                Dim sItem As String = Nothing
                Dim sAcc As BddMod.AccountHolder() = CType(Plugin.ReturnCheckedItem(sItem), BddMod.AccountHolder())
                If (sAcc IsNot Nothing) Then
                    If (sAcc.Length = 1) Then
                        Acc = sAcc(0)
                    End If
                End If
                ' The setting plugin's static AccountBookCurrentGet is loaded from the Options
                ' subfolder of the executable's folder. Its result is converted with CInt.
                Dim AccountBook As Integer = CInt(BddMod.Run_FunctionStaticFromPlugin(IO.Path.Combine(IO.Path.Combine(My.Application.Info.DirectoryPath, "Options"), "PluginAccountBook_Setting.dll"), "Setting_Modules.AccountBook", "AccountBookCurrentGet", Nothing))
                Dim iIdMinus1 As Integer = BddMod.GetXml_KeyInteger(BddMod.XmlDocReference, BddMod.CST_XA_AccountMinus1, String.Empty)
                ' When CheckBookKindCombo is 1, the combo is filled by Get_CheckBookCombo
                ' with "ACB". For any other value it is filled by Get_CBCombo with "CB". Either
                ' way it is refilled before the reload.
                If (CInt(CheckBookKindCombo.SelectedValue) = 1) Then
                    ' Each kind keeps its own stored selection: iIdCheckBook when the kind is 1,
                    ' iIdCB otherwise.
                    BddMod.Get_CheckBookCombo(CheckBookCombo, "ACB", Acc.iIdAccount, AccountBookSetting.iIdCheckBook, True, AccountBook, iIdMinus1, True, AccountBookVariable.bGlobalInProgress)
                Else
                    BddMod.Get_CBCombo(CheckBookCombo, "CB", Acc.iIdAccount, AccountBookSetting.iIdCB, True, AccountBook, iIdMinus1, True, AccountBookVariable.bGlobalInProgress)
                End If
                AccountBookLoadOldFutur(Acc)
            End If
        Catch ex As Exception
            BddMod.oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "General", MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

End Class
