' Handles the interest-related part of the account form: numeric and text field events, checks on
' the interest options when an account is modified, a table of dated rate changes, and two dialogs
' that compute interest. The rate changes are kept in a DataSet table and drawn in DGV_Rate, whose
' row count is reset from that table after each change; grid row n is table row n. Each add,
' modify or delete is also appended to _kindList as a RateUpd. AccountVariable.bGlobalInProgress
' is raised around programmatic control changes so that handlers which react to them skip their
' checks. _isBusy decides whether ToggleGridMultiSelect acts, and _initialAlert1/_initialAlert2
' hold the last accepted alert values for rollback.
Imports GesFineBdd.BddMod
Imports System.Globalization
Imports System.IO

Partial Public Class SelectAccountForm
    Inherits System.Windows.Forms.Form

    Private Sub OnAccountCurrentAssociatedKeyEnterToTab(ByVal sender As Object, ByVal e As KeyEventArgs)

        Call CB_KeyEnterToTab(e)

    End Sub

    Private Sub OnInitialBalanceCurrentValueChanged(ByVal sender As Object, ByVal e As EventArgs)

        ' The decimal counts are read from NUD_NbDecimalMax and NUD_NbDecimalDisplay on every
        ' change, so a new setting there applies from the next edit. NUD_InitialBalancePaidToTerm
        ' and NUD_InitialBalancePaidByPeriod follow the same rule.
        Call NUD_Format_Transaction(NUD_InitialBalanceCurrent, Convert.ToInt32(NUD_NbDecimalMax.Value), Convert.ToInt32(NUD_NbDecimalDisplay.Value), AccountVariable.bGlobalInProgress)

    End Sub

    Private Sub OnInitialBalanceCurrentKeyDecimalSeparator(ByVal sender As Object, ByVal e As KeyPressEventArgs)

        Call NUD_KeyDecimalSeparator(sender, e)

    End Sub

    Private Sub OnInitialBalanceCurrentKeyEnterToTab(ByVal sender As Object, ByVal e As KeyEventArgs)

        Call NUD_KeyEnterToTab(e)

    End Sub

    Private Sub OnInitialBalanceCurrentEnter(ByVal sender As Object, ByVal e As EventArgs)

        Call NUD_Select(NUD_InitialBalanceCurrent, FormType.Debit)

    End Sub

    ''' <summary>
    ''' Turning MultiSelect off and on again makes the grid drop its current selection.
    ''' DeleteSelectedRate sets _isBusy to False while its confirmation dialog is open, so the
    ''' selection it relies on is kept during that time.
    ''' </summary>
    Private Sub ToggleGridMultiSelect(ByVal sender As Object, ByVal e As EventArgs)

        If _isBusy Then

            DGV_Rate.MultiSelect = False
            DGV_Rate.MultiSelect = True

        End If

    End Sub

    Private Sub OnDateBeginCurrentKeyEnterToTab(ByVal sender As Object, ByVal e As KeyPressEventArgs)

        Call TB_KeyEnterToTab(e)

    End Sub

    ''' <summary>
    ''' Runs only in modification mode and only when the change comes from the user. It keeps two
    ''' rules between CB_Archived and the account kind, and it reverts the checkbox when a rule is
    ''' broken.
    ''' </summary>
    Private Sub ApplyAccountRestrictions(ByVal sender As Object, ByVal e As EventArgs)

        Dim sQuery As String
        Dim sQueryDebit As String

        Try

            If eFormType = FormType.Modification Then

                If Not AccountVariable.bGlobalInProgress Then

                    If CB_Archived.Checked Then

                        ' A row comes back only when the selected kind has AK_Interest set to
                        ' false. That means the box may not be checked for this kind.
                        sQuery = "SELECT AK_Id FROM T_AccountKind WHERE AK_Interest = " & Get_BoolToSQL(False) & " AND AK_Id = " & CInt(CB_Kind.SelectedValue) & " ORDER BY AK_Sort"

                        Call LoadTableBddInTableDts("T_AccountKindCredit", sQuery, oConnection, oDataSetMain, Nothing)

                        If oDataSetMain.Tables("T_AccountKindCredit").Rows.Count > 0 Then

                            oMsg.ShowDialog(oRM.GetString("msg_NoInterest"), oRM.GetString("msg_Warning"), MessageBoxButtons.OK, MessageBoxIcon.Error)

                            ' The flag is raised around the reset because unchecking the box
                            ' raises this handler again. With the flag set, that nested call exits
                            ' at once.
                            AccountVariable.bGlobalInProgress = True
                            CB_Archived.Checked = False
                            AccountVariable.bGlobalInProgress = False

                        End If

                        ' The temporary table is dropped so that the second query below, and the
                        ' next call, start without a leftover T_AccountKindCredit table.
                        oDataSetMain.Tables.Remove("T_AccountKindCredit")

                    End If

                    ' Only for CB_Kind values 2 and 6, and only when interest is off.
                    If CInt(CB_Kind.SelectedValue) = 2 OrElse CInt(CB_Kind.SelectedValue) = 6 Then

                        If Not CB_Archived.Checked Then

                            ' The query filters on _accountType as AK_Id and on the selected
                            ' associated-account value as AK_Interest. Only the first row's
                            ' AK_SearchBalance is read.
                            sQueryDebit = "SELECT AK_SearchBalance FROM T_AccountKind WHERE AK_Id = " & _accountType & " AND AK_Interest = " & CInt(CB_AccountCurrentAssociated.SelectedValue) & " ORDER BY AK_Sort"

                            Call LoadTableBddInTableDts("T_AccountKindCredit", sQueryDebit, oConnection, oDataSetMain, Nothing)

                            If oDataSetMain.Tables("T_AccountKindCredit").Rows.Count > 0 Then

                                If CBool(oDataSetMain.Tables("T_AccountKindCredit").Rows(0).Item("AK_SearchBalance")) Then

                                    oMsg.ShowDialog(oRM.GetString("msg_NoSearchBalance"), oRM.GetString("msg_Warning"), MessageBoxButtons.OK, MessageBoxIcon.Error)

                                    AccountVariable.bGlobalInProgress = True
                                    CB_Archived.Checked = True
                                    AccountVariable.bGlobalInProgress = False

                                End If

                            End If

                            ' The associated-account combo is rebuilt whenever this branch runs,
                            ' with its current selection passed back in. This happens whether or
                            ' not the checkbox was forced back on.
                            Call Get_AccountCombo(CB_AccountCurrentAssociated, StringLookup.GetText(1398025845), True, CInt(CB_AccountCurrentAssociated.SelectedValue), _isAccountFormOpen, False, False, AccountVariable.bGlobalInProgress, False)

                            oDataSetMain.Tables.Remove("T_AccountKindCredit")

                        End If

                    End If

                End If

            End If

        Catch oExcept As Exception

            ' The flag is cleared here so that an exception raised between setting it and clearing
            ' it does not leave later handlers blocked.
            AccountVariable.bGlobalInProgress = False
            oMsg.ShowDialog(oExcept.Message & System.Environment.NewLine & oExcept.StackTrace, StringLookup.GetText(1398029793), MessageBoxButtons.OK, MessageBoxIcon.None)

        End Try

    End Sub

    Private Sub OnArchivedKeyEnterToTab(ByVal sender As Object, ByVal e As KeyEventArgs)

        Call CB_KeyEnterToTab(e)

    End Sub

    Private Sub OnDateBeginToTermKeyEnterToTab(ByVal sender As Object, ByVal e As KeyPressEventArgs)

        Call TB_KeyEnterToTab(e)

    End Sub

    Private Sub OnNbMonthKeyEnterToTab(ByVal sender As Object, ByVal e As KeyEventArgs)

        Call NUD_KeyEnterToTab(e)

    End Sub

    Private Sub OnNbMonthEnter(ByVal sender As Object, ByVal e As EventArgs)

        Call NUD_Select(NUD_NbMonth, FormType.Credit)

    End Sub

    Private Sub OnRateToTermValueChanged(ByVal sender As Object, ByVal e As EventArgs)

        ' Unlike the amount fields, this one always uses 2 and 2, whatever NUD_NbDecimalMax and
        ' NUD_NbDecimalDisplay hold.
        Call NUD_Format_Transaction(NUD_RateToTerm, 2, 2, AccountVariable.bGlobalInProgress)

    End Sub

    Private Sub OnRateToTermKeyDecimalSeparator(ByVal sender As Object, ByVal e As KeyPressEventArgs)

        Call NUD_KeyDecimalSeparator(sender, e)

    End Sub

    Private Sub OnRateToTermKeyEnterToTab(ByVal sender As Object, ByVal e As KeyEventArgs)

        Call NUD_KeyEnterToTab(e)

    End Sub

    Private Sub OnRateToTermEnter(ByVal sender As Object, ByVal e As EventArgs)

        Call NUD_Select(NUD_RateToTerm, FormType.Credit)

    End Sub

    Private Sub OnInitialBalancePaidToTermValueChanged(ByVal sender As Object, ByVal e As EventArgs)

        Call NUD_Format_Transaction(NUD_InitialBalancePaidToTerm, Convert.ToInt32(NUD_NbDecimalMax.Value), Convert.ToInt32(NUD_NbDecimalDisplay.Value), AccountVariable.bGlobalInProgress)

    End Sub

    Private Sub OnInitialBalancePaidToTermKeyDecimalSeparator(ByVal sender As Object, ByVal e As KeyPressEventArgs)

        Call NUD_KeyDecimalSeparator(sender, e)

    End Sub

    Private Sub OnInitialBalancePaidToTermKeyEnterToTab(ByVal sender As Object, ByVal e As KeyEventArgs)

        Call NUD_KeyEnterToTab(e)

    End Sub

    Private Sub OnInitialBalancePaidToTermEnter(ByVal sender As Object, ByVal e As EventArgs)

        Call NUD_Select(NUD_InitialBalancePaidToTerm, FormType.Debit)

    End Sub

    Private Sub ShowNextRateDates(ByVal sender As Object, ByVal e As EventArgs)

        Dim dEndDate As Date

        Try

            ' All three values must be non-zero and a currency must be chosen. If not, a notice is
            ' shown and nothing is computed.
            If NUD_InitialBalancePaidToTerm.Value = 0 OrElse NUD_NbMonth.Value = 0 OrElse NUD_RateToTerm.Value = 0 OrElse CB_Currency.SelectedItem Is Nothing Then

                oMsg.ShowDialog(oRM.GetString("msg_AbsentValue"), oRM.GetString("msg_Warning"), MessageBoxButtons.OK, MessageBoxIcon.Information)

                Exit Sub

            End If

            ' AddMonths clamps the day to the target month's length. For example, a start of 31
            ' January plus 1 month gives the last day of February.
            dEndDate = DTP_DateBeginToTerm.Value.AddMonths(Convert.ToInt32(NUD_NbMonth.Value))

            ' The interest comes from Get_InterestAccountToTerm, which is given the balance, the
            ' month count and the rate. It is formatted with the form's decimal settings and
            ' followed by three spaces and the currency text.
            oMsg.ShowDialog(oRM.GetString("msg_InterestMaxValue") & " " & dEndDate.ToShortDateString() & " = " & FormatNumber_Transaction(Get_InterestAccountToTerm(Convert.ToInt32(NUD_NbDecimalMax.Value), NUD_InitialBalancePaidToTerm.Value, Convert.ToInt32(NUD_NbMonth.Value), NUD_RateToTerm.Value), Convert.ToInt32(NUD_NbDecimalMax.Value), Convert.ToInt32(NUD_NbDecimalDisplay.Value), True, False) & SpaceEx(3) & CB_Currency.SelectedItem.ToString(), oRM.GetString("msg_Warning"), MessageBoxButtons.OK, MessageBoxIcon.Information)

        Catch oExcept As Exception

            oMsg.ShowDialog(oExcept.Message & System.Environment.NewLine & oExcept.StackTrace, StringLookup.GetText(1398029793), MessageBoxButtons.OK, MessageBoxIcon.None)

        End Try

    End Sub

    Private Sub OnNotesKeyEnterToTab(ByVal sender As Object, ByVal e As KeyPressEventArgs)

        Call TB_KeyEnterToTab(e)

    End Sub

    Private Sub OnInitialBalancePaidByPeriodValueChanged(ByVal sender As Object, ByVal e As EventArgs)

        Call NUD_Format_Transaction(NUD_InitialBalancePaidByPeriod, Convert.ToInt32(NUD_NbDecimalMax.Value), Convert.ToInt32(NUD_NbDecimalDisplay.Value), AccountVariable.bGlobalInProgress)

    End Sub

    Private Sub OnInitialBalancePaidByPeriodKeyDecimalSeparator(ByVal sender As Object, ByVal e As KeyPressEventArgs)

        Call NUD_KeyDecimalSeparator(sender, e)

    End Sub

    Private Sub OnInitialBalancePaidByPeriodKeyEnterToTab(ByVal sender As Object, ByVal e As KeyEventArgs)

        Call NUD_KeyEnterToTab(e)

    End Sub

    Private Sub OnInitialBalancePaidByPeriodEnter(ByVal sender As Object, ByVal e As EventArgs)

        Call NUD_Select(NUD_InitialBalancePaidByPeriod, FormType.Debit)

    End Sub

    Private Sub OnValuePeriodKeyEnterToTab(ByVal sender As Object, ByVal e As KeyEventArgs)

        Call CB_KeyEnterToTab(e)

    End Sub

    ''' <summary>
    ''' Stored values start at 1 and items start at index 0, so a stored 3 selects index 2. A stored
    ''' 0 means nothing is stored and the selection is left alone. SyncPaidPaymentDateSelection
    ''' works the same way for CB_PaymentDate.
    ''' </summary>
    Private Sub SyncPaidValuePeriodSelection(ByVal sender As Object, ByVal e As EventArgs)

        If eFormType = FormType.Modification AndAlso _paidValuePeriod <> 0 Then

            CB_ValuePeriod.SelectedIndex = CInt(_paidValuePeriod) - 1

        End If

    End Sub

    Private Sub OnPaymentDateKeyEnterToTab(ByVal sender As Object, ByVal e As KeyEventArgs)

        Call CB_KeyEnterToTab(e)

    End Sub

    Private Sub SyncPaidPaymentDateSelection(ByVal sender As Object, ByVal e As EventArgs)

        If eFormType = FormType.Modification AndAlso _paidPaymentDate <> 0 Then

            CB_PaymentDate.SelectedIndex = CInt(_paidPaymentDate) - 1

        End If

    End Sub

    Private Sub AddRateUpdate(ByVal sender As Object, ByVal e As EventArgs)

        Dim oUpdate As RateUpd

        Try

            Dim oForm As F_Rate
            ' Open receives this variable. If it is still Nothing afterwards, nothing is changed
            ' here.
            Dim F_MdAcRate_Id As Object = Nothing

            oForm = New F_Rate

            oForm.oHandleParent = Me.oHandleParent

            oForm.Open(F_MdAcRate_Id)

            If F_MdAcRate_Id IsNot Nothing Then

                ' The simulation button is disabled as soon as any rate change is pending.
                Btn_SimulByPeriod.Enabled = False

                Dim bFound As Boolean
                Dim iIndex As Integer
                Dim oRow As DataRow

                oUpdate = CType(F_MdAcRate_Id, RateUpd)

                bFound = False
                iIndex = 0

                ' The rate table is created on first use with a date column and two decimal
                ' columns: the annual rate and the begin amount.
                If oDataSetMain.Tables(StringLookup.GetText(1398025942)) Is Nothing Then

                    oDataSetMain.Tables.Add(StringLookup.GetText(1398025942))
                    oDataSetMain.Tables(StringLookup.GetText(1398025942)).Columns.Add(StringLookup.GetText(1398021335), GetType(Date))
                    oDataSetMain.Tables(StringLookup.GetText(1398025942)).Columns.Add(StringLookup.GetText(1398021343), GetType(Decimal))
                    oDataSetMain.Tables(StringLookup.GetText(1398025942)).Columns.Add(StringLookup.GetText(1398021367), GetType(Decimal))

                End If

                ' A rate entry is identified by its begin date together with its begin amount.
                ' iIndex counts rows until a match, so it ends up as the matched row's index.
                For Each oRow In oDataSetMain.Tables(StringLookup.GetText(1398025942)).Rows

                    If CDate(oRow(StringLookup.GetText(1398021335))) = oUpdate.dBeginDate AndAlso CDec(oRow(StringLookup.GetText(1398021367))) = oUpdate.dcBeginAmount Then

                        bFound = True

                        Exit For

                    End If

                    iIndex += 1

                Next

                If Not bFound Then

                    ' For a new entry, the row goes to position 0 of the table. AcceptChanges
                    ' leaves the row Unchanged, so _kindList, not the row state, records the
                    ' pending change.
                    oUpdate.UpdateKind = UpdateType.Add
                    _kindList.Add(oUpdate)

                    oRow = oDataSetMain.Tables(StringLookup.GetText(1398025942)).NewRow()
                    oRow(StringLookup.GetText(1398021335)) = oUpdate.dBeginDate
                    oRow(StringLookup.GetText(1398021343)) = oUpdate.dcAnnualRate
                    oRow(StringLookup.GetText(1398021367)) = oUpdate.dcBeginAmount

                    oDataSetMain.Tables(StringLookup.GetText(1398025942)).Rows.InsertAt(oRow, 0)
                    oDataSetMain.Tables(StringLookup.GetText(1398025942)).AcceptChanges()

                Else

                    ' For an existing date and amount pair, only the annual rate is overwritten,
                    ' and the change is logged as a Modify.
                    oUpdate.UpdateKind = UpdateType.Modify
                    _kindList.Add(oUpdate)

                    oRow = oDataSetMain.Tables(StringLookup.GetText(1398025942)).Rows(iIndex)
                    oRow.BeginEdit()
                    oRow(StringLookup.GetText(1398021343)) = oUpdate.dcAnnualRate
                    oRow.EndEdit()
                    oRow.AcceptChanges()

                End If

                ' Setting RowCount to 0 and then to the table's count makes the grid rebuild every
                ' row against the updated table.
                DGV_Rate.RowCount = 0
                DGV_Rate.RowCount = oDataSetMain.Tables(StringLookup.GetText(1398025942)).Rows.Count

                ' The first displayed cell is deselected so that no row looks selected after the
                ' refresh.
                If DGV_Rate.FirstDisplayedCell IsNot Nothing Then

                    DGV_Rate.FirstDisplayedCell.Selected = False

                End If

            End If

        Catch oExcept As Exception

            oMsg.ShowDialog(oExcept.Message & System.Environment.NewLine & oExcept.StackTrace, StringLookup.GetText(1398029793), MessageBoxButtons.OK, MessageBoxIcon.None)

        End Try

    End Sub

    Private Sub DeleteSelectedRate(ByVal sender As Object, ByVal e As EventArgs)

        Dim dcBeginAmount As Decimal
        Dim dBeginDate As Date
        Dim iIdInterest As Integer
        Dim oRow As DataRow
        Dim oUpdateRate As RateUpd

        Try

            If DGV_Rate.RowCount > 0 Then

                ' DGV_SelectLineFromCell is called before SelectedRows is read. Only the first
                ' selected row is used, so one rate is deleted per call even when several rows are
                ' selected.
                Call DGV_SelectLineFromCell(DGV_Rate)

                If DGV_Rate.SelectedRows.Count > 0 Then

                    For Each Row As DataGridViewRow In DGV_Rate.SelectedRows

                        dBeginDate = CDate(Row.Cells(DGV_Rate_d.Index).Value)
                        dcBeginAmount = CDec(Row.Cells(DGV_Rate_f_m.Index).Value)
                        ' The grid row index is reused as the table row index. This relies on the
                        ' grid rows mirroring the table order, which the RowCount resets keep.
                        iIdInterest = Row.Index

                        Exit For

                    Next

                    _isBusy = False

                    If oMsg.ShowDialog(oRM.GetString("msg_DeleteRate"), oRM.GetString("msg_Warning"), MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then

                        Btn_SimulByPeriod.Enabled = False

                        ' A delete is logged with a rate of 0. The begin date and the begin amount
                        ' are what identify the entry.
                        oUpdateRate.dcAnnualRate = 0
                        oUpdateRate.dcBeginAmount = dcBeginAmount
                        oUpdateRate.dBeginDate = dBeginDate
                        oUpdateRate.UpdateKind = UpdateType.Delete

                        _kindList.Add(oUpdateRate)

                        oRow = oDataSetMain.Tables(StringLookup.GetText(1398025942)).Rows(iIdInterest)
                        ' Delete followed by AcceptChanges removes the row from the table at once,
                        ' so the rows below it move up one index.
                        oRow.Delete()
                        oRow.AcceptChanges()

                        DGV_Rate.RowCount = 0
                        DGV_Rate.RowCount = oDataSetMain.Tables(StringLookup.GetText(1398025942)).Rows.Count

                        If DGV_Rate.FirstDisplayedCell IsNot Nothing Then

                            DGV_Rate.FirstDisplayedCell.Selected = False

                        End If

                    End If

                    ' _isBusy is restored whether the user answers Yes or No. The catch block
                    ' restores it as well.
                    _isBusy = True

                End If

            End If

        Catch oExcept As Exception

            _isBusy = True
            oMsg.ShowDialog(oExcept.Message & System.Environment.NewLine & oExcept.StackTrace, StringLookup.GetText(1398029793), MessageBoxButtons.OK, MessageBoxIcon.None)

        End Try

    End Sub

    Private Sub ShowPaymentSummary(ByVal sender As Object, ByVal e As EventArgs)

        Dim iIdCurrency As Integer
        Dim dcInterestAmount As Decimal
        Dim dEndDate As Date
        Dim sInterestAmount As String
        Dim sAdditionalLine As String

        Try

            ' A value period, a payment date and at least one rate row are all required. Otherwise
            ' only the missing-value notice is shown.
            If CB_ValuePeriod.SelectedIndex >= 0 AndAlso CB_PaymentDate.SelectedIndex >= 0 AndAlso DGV_Rate.RowCount >= 1 Then

                ' The cut-off date depends on the chosen payment date. If no case matches,
                ' dEndDate keeps the default Date value.
                Select Case CInt(CB_PaymentDate.SelectedValue)

                    Case APaidPaymentDate.EndOfYear

                        dEndDate = New Date(Date.Today.Year, 12, 31)

                    Case APaidPaymentDate.EndOfTrimester

                        ' The quarter index is Floor((month - 1) / 3), where / is floating
                        ' division. For May this gives 1, so the offset is (1 + 1) * 3 - 1 = 5
                        ' months, and 31 January plus 5 months clamps to 30 June.
                        dEndDate = New Date(Date.Today.Year, 1, 31).AddMonths(((CInt(Math.Floor((Date.Today.Month - 1) / 3)) + 1) * 3) - 1)

                    Case APaidPaymentDate.EndOfMonth

                        ' Adding (month - 1) months to 31 January gives the last day of the
                        ' current month. For April this is 30 April, because AddMonths clamps the
                        ' day.
                        dEndDate = New Date(Date.Today.Year, 1, 31).AddMonths(Date.Today.Month - 1)

                End Select

                ' The currency id is obtained by calling a static function in a plugin assembly.
                ' Its path is built from the application directory and two looked-up names.
                iIdCurrency = CInt(Run_FunctionStaticFromPlugin(Path.Combine(Path.Combine(My.Application.Info.DirectoryPath, StringLookup.GetText(1398026050)), StringLookup.GetText(1398026104)), StringLookup.GetText(1398026001), StringLookup.GetText(1398025989), Nothing))

                ' Two amounts come out of this call. The return value is formatted into
                ' sInterestAmount, and dcInterestAmount is never assigned in this method, so its
                ' value comes only from this call.
                sInterestAmount = FormatNumber_Transaction(Get_InterestAccountByPeriod(iIdCurrency, _accountId, Convert.ToInt32(NUD_NbDecimalMax.Value), CType(CB_ValuePeriod.SelectedValue, APaidValuePeriod), CType(CB_PaymentDate.SelectedValue, APaidPaymentDate), CultureInfo.CurrentCulture, bLoadingGesFine, dEndDate, dcInterestAmount), Convert.ToInt32(NUD_NbDecimalMax.Value), Convert.ToInt32(NUD_NbDecimalDisplay.Value), True, False)

                sAdditionalLine = String.Empty

                ' The label follows the stored _paidPaymentDate, not the current CB_PaymentDate
                ' choice. A value of 0 or any other value leaves it empty.
                Select Case _paidPaymentDate

                    Case APaidPaymentDate.EndOfYear

                        sAdditionalLine = String.Format(oRM.GetString("msg_AdditionalLineDate_EndOfYear"), Date.Today.Year)

                    Case APaidPaymentDate.EndOfTrimester

                        ' The label is the quarter number from 1 to 4, then a space and the year.
                        ' For example, a May date gives quarter 2.
                        sAdditionalLine = String.Format(oRM.GetString("msg_AdditionalLineDate_EndOfTrimester"), CStr(CInt(Math.Floor((Date.Today.Month - 1) / 3)) + 1) & SpaceEx(1) & Date.Today.Year)

                    Case APaidPaymentDate.EndOfMonth

                        ' The month name comes from the current culture's "MMMM" format.
                        sAdditionalLine = String.Format(oRM.GetString("msg_AdditionalLineDate_EndOfMonth"), Date.Today.ToString("MMMM") & SpaceEx(1) & Date.Today.Year)

                End Select

                ' The dialog shows the amount held in dcInterestAmount, then a blank line, then
                ' the period label with the returned amount. Each amount is followed by the
                ' currency text.
                oMsg.ShowDialog(oRM.GetString("msg_InterestMaxDate") & " " & FormatNumber_Transaction(dcInterestAmount, Convert.ToInt32(NUD_NbDecimalMax.Value), Convert.ToInt32(NUD_NbDecimalDisplay.Value), True, False) & SpaceEx(3) & CB_Currency.SelectedItem.ToString() & System.Environment.NewLine & System.Environment.NewLine & sAdditionalLine & " " & sInterestAmount & SpaceEx(3) & CB_Currency.SelectedItem.ToString(), oRM.GetString("msg_Warning"), MessageBoxButtons.OK, MessageBoxIcon.Information)

            Else

                oMsg.ShowDialog(oRM.GetString("msg_AbsentValue"), oRM.GetString("msg_Warning"), MessageBoxButtons.OK, MessageBoxIcon.Information)

            End If

        Catch oExcept As Exception

            oMsg.ShowDialog(oExcept.Message & System.Environment.NewLine & oExcept.StackTrace, StringLookup.GetText(1398029793), MessageBoxButtons.OK, MessageBoxIcon.None)

        End Try

    End Sub

    Private Sub OnBankKeyEnterToTab(ByVal sender As Object, ByVal e As KeyPressEventArgs)

        Call TB_KeyEnterToTab(e)

    End Sub

    Private Sub OnIbanKeyEnterToTab(ByVal sender As Object, ByVal e As KeyPressEventArgs)

        Call TB_KeyEnterToTab(e)

    End Sub

    Private Sub OnBicKeyEnterToTab(ByVal sender As Object, ByVal e As KeyPressEventArgs)

        Call TB_KeyEnterToTab(e)

    End Sub

    ''' <summary>
    ''' The first alert may not exceed the second. With the second alert at 20, entering 25 reverts
    ''' to the last accepted value.
    ''' </summary>
    Private Sub OnAlert1ValueChanged(ByVal sender As Object, ByVal e As EventArgs)

        Try

            If Not AccountVariable.bGlobalInProgress Then

                ' Alert values are formatted with no decimals, which is why they can be stored as
                ' Int32.
                Call NUD_Format_Transaction(NUD_Alert1, 0, 0, AccountVariable.bGlobalInProgress)

                If NUD_Alert1.Value > NUD_Alert2.Value Then

                    ' Restoring the old value raises this handler again. That call passes the
                    ' check and stores the same value.
                    NUD_Alert1.Value = _initialAlert1

                Else

                    _initialAlert1 = Convert.ToInt32(NUD_Alert1.Value)

                End If

            End If

        Catch oExcept As Exception

            oMsg.ShowDialog(oExcept.Message & System.Environment.NewLine & oExcept.StackTrace, StringLookup.GetText(1398029793), MessageBoxButtons.OK, MessageBoxIcon.None)

        End Try

    End Sub

    Private Sub OnAlert1KeyDecimalSeparator(ByVal sender As Object, ByVal e As KeyPressEventArgs)

        Call NUD_KeyDecimalSeparator(sender, e)

    End Sub

    Private Sub OnAlert1KeyEnterToTab(ByVal sender As Object, ByVal e As KeyEventArgs)

        Call NUD_KeyEnterToTab(e)

    End Sub

    Private Sub OnAlert1Enter(ByVal sender As Object, ByVal e As EventArgs)

        Call NUD_Select(NUD_Alert1, FormType.Credit)

    End Sub

    Private Sub OnAlert2ValueChanged(ByVal sender As Object, ByVal e As EventArgs)

        Try

            If Not AccountVariable.bGlobalInProgress Then

                Call NUD_Format_Transaction(NUD_Alert2, 0, 0, AccountVariable.bGlobalInProgress)

                ' The second alert must be at least the first and, when NUD_Alert3 is
                ' non-zero, at most that value; 0 means no upper limit. With the first alert at 10
                ' and a limit of 50, 40 is kept and 60 is reverted.
                If NUD_Alert2.Value < NUD_Alert1.Value OrElse (NUD_Alert3.Value <> 0 AndAlso (NUD_Alert3.Value < NUD_Alert2.Value)) Then

                    NUD_Alert2.Value = _initialAlert2

                Else

                    ' The accepted value becomes the rollback target for the next rejected edit.
                    _initialAlert2 = Convert.ToInt32(NUD_Alert2.Value)

                End If

            End If

        Catch oExcept As Exception

            oMsg.ShowDialog(oExcept.Message & System.Environment.NewLine & oExcept.StackTrace, StringLookup.GetText(1398029793), MessageBoxButtons.OK, MessageBoxIcon.None)

        End Try

    End Sub

End Class
