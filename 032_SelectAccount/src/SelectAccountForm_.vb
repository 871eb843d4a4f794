' Connects the account form's controls to their handlers in one pass, so the rest of the form's
' logic runs only in response to these events. Registration happens only while the form has not
' yet been created, so calling the routine again once the form exists does not attach the handlers
' a second time. Form lifecycle events come first, then the account tree and tabs, the general
' fields, the term and periodic payment settings with the rate grid, alerts, the card and cheque
' grids with their context menus, holders and display options. An exception raised while wiring is
' shown in a dialog instead of being propagated.
Imports GesFineBdd

Partial Public Class SelectAccountForm
    Inherits Form

    ''' <summary>
    ''' Ajout des event handlers
    ''' </summary>
    Private Sub InitializeEvents()
        ' The handlers are attached one by one, so a failure partway leaves the earlier ones
        ' connected and the later ones missing, and the form still opens with that partial set.
        Try
            ' AddHandler does not check for an existing subscription, so a second pass would make
            ' each handler fire twice per event. Once Created is true, this routine adds nothing.
            If Not Me.Created Then

                ' WinForms raises Load before the form is first displayed and Shown after it, and
                ' FormClosing, which can still cancel the close, before FormClosed. These handlers
                ' rely on that order.
                AddHandler Load, AddressOf OnFormLoad
                AddHandler Shown, AddressOf ReleaseTopMost
                AddHandler FormClosing, AddressOf OnFormClosing
                AddHandler FormClosed, AddressOf OnFormClosed

                ' The account tree reacts both to a change of selected node here and to gaining
                ' focus further down, so a maintainer changing selection logic should check both
                ' handlers.
                AddHandler TV_Account.AfterSelect, AddressOf OnTreeNodeSelected
                AddHandler TC_Account.SelectedIndexChanged, AddressOf OnTabIndexSynced
                AddHandler OK().Click, AddressOf SaveAccount
                AddHandler Cancel().Click, AddressOf OnCloseClick
                ' Validated is raised only after focus leaves the box and validation succeeded, so
                ' the account name handler does not run on every keystroke.
                AddHandler TB_Account.Validated, AddressOf ValidateAccountName
                AddHandler TB_Account.KeyPress, AddressOf OnAccountKeyPress
                AddHandler Btn_Currency.Click, AddressOf OnCurrencyClick
                AddHandler Btn_ConvertAmount().Click, AddressOf OnConvertAmountClick
                AddHandler CB_Currency.KeyDown, AddressOf OnCurrencyKeyDown
                AddHandler Btn_ClassificationAdd().Click, AddressOf OnAddClassificationClick
                AddHandler Btn_ClassificationModify().Click, AddressOf OnEditClassificationClick
                AddHandler Btn_ClassificationDel().Click, AddressOf OnDeleteClassificationClick
                AddHandler CB_Classification().KeyPress, AddressOf OnClassificationKeyPress
                AddHandler CB_Kind.SelectedIndexChanged, AddressOf OnModeChanged
                AddHandler CB_Kind.KeyDown, AddressOf OnKindKeyDown
                AddHandler RB_ToTerm.CheckedChanged, AddressOf OnToTermCheckedChanged
                AddHandler RB_ByPeriod.CheckedChanged, AddressOf OnByPeriodCheckedChanged
                AddHandler TC_KindPaid.SelectedIndexChanged, AddressOf OnTabSelectionChanged
                AddHandler CB_AccountCurrentAssociated.KeyDown, AddressOf OnAccountCurrentAssociatedKeyEnterToTab
                ' NumericUpDown raises ValueChanged for values set from code as well as for user
                ' input. Assigning Value while loading an account therefore also runs these
                ' handlers.
                AddHandler NUD_InitialBalanceCurrent.ValueChanged, AddressOf OnInitialBalanceCurrentValueChanged
                ' Most numeric and date inputs here are wired the same way: KeyPress for typed
                ' characters, KeyDown for keys such as Enter, and Enter for focus arrival. A new
                ' input of the same kind would need all of them added here.
                AddHandler NUD_InitialBalanceCurrent.KeyPress, AddressOf OnInitialBalanceCurrentKeyDecimalSeparator
                AddHandler NUD_InitialBalanceCurrent.KeyDown, AddressOf OnInitialBalanceCurrentKeyEnterToTab
                AddHandler NUD_InitialBalanceCurrent.Enter, AddressOf OnInitialBalanceCurrentEnter
                AddHandler DGV_Rate.LostFocus, AddressOf ToggleGridMultiSelect
                AddHandler DTP_DateBeginCurrent.KeyPress, AddressOf OnDateBeginCurrentKeyEnterToTab
                AddHandler CB_Archived.CheckedChanged, AddressOf ApplyAccountRestrictions
                AddHandler CB_Archived.KeyDown, AddressOf OnArchivedKeyEnterToTab
                AddHandler DTP_DateBeginToTerm.KeyPress, AddressOf OnDateBeginToTermKeyEnterToTab
                ' DataGridView raises CellValueNeeded only when the grid is in virtual mode. The
                ' handler then supplies each displayed value on demand, because none is stored in
                ' the cells.
                AddHandler DGV_Rate.CellValueNeeded, AddressOf FormatCellValue
                AddHandler NUD_NbMonth.KeyDown, AddressOf OnNbMonthKeyEnterToTab
                AddHandler NUD_NbMonth.Enter, AddressOf OnNbMonthEnter
                AddHandler NUD_RateToTerm.ValueChanged, AddressOf OnRateToTermValueChanged
                AddHandler NUD_RateToTerm.KeyPress, AddressOf OnRateToTermKeyDecimalSeparator
                AddHandler NUD_RateToTerm.KeyDown, AddressOf OnRateToTermKeyEnterToTab
                AddHandler NUD_RateToTerm.Enter, AddressOf OnRateToTermEnter
                AddHandler NUD_InitialBalancePaidToTerm.ValueChanged, AddressOf OnInitialBalancePaidToTermValueChanged
                AddHandler NUD_InitialBalancePaidToTerm.KeyPress, AddressOf OnInitialBalancePaidToTermKeyDecimalSeparator
                AddHandler NUD_InitialBalancePaidToTerm.KeyDown, AddressOf OnInitialBalancePaidToTermKeyEnterToTab
                AddHandler NUD_InitialBalancePaidToTerm.Enter, AddressOf OnInitialBalancePaidToTermEnter
                AddHandler Btn_SimulToTerm.Click, AddressOf ShowNextRateDates
                AddHandler TB_Notes.KeyPress, AddressOf OnNotesKeyEnterToTab
                AddHandler NUD_InitialBalancePaidByPeriod.ValueChanged, AddressOf OnInitialBalancePaidByPeriodValueChanged
                AddHandler NUD_InitialBalancePaidByPeriod.KeyPress, AddressOf OnInitialBalancePaidByPeriodKeyDecimalSeparator
                AddHandler NUD_InitialBalancePaidByPeriod.KeyDown, AddressOf OnInitialBalancePaidByPeriodKeyEnterToTab
                AddHandler NUD_InitialBalancePaidByPeriod.Enter, AddressOf OnInitialBalancePaidByPeriodEnter
                AddHandler CB_ValuePeriod.KeyDown, AddressOf OnValuePeriodKeyEnterToTab
                ' Like the account name box, these combo boxes pass their choice on through
                ' Validated, which is raised only when focus leaves them.
                AddHandler CB_ValuePeriod.Validated, AddressOf SyncPaidValuePeriodSelection
                AddHandler CB_PaymentDate.KeyDown, AddressOf OnPaymentDateKeyEnterToTab
                AddHandler CB_PaymentDate.Validated, AddressOf SyncPaidPaymentDateSelection
                AddHandler Btn_RateAdd.Click, AddressOf AddRateUpdate
                AddHandler Btn_RateDelete.Click, AddressOf DeleteSelectedRate
                AddHandler Btn_SimulByPeriod.Click, AddressOf ShowPaymentSummary
                AddHandler TB_Bank.KeyPress, AddressOf OnBankKeyEnterToTab
                AddHandler MTB_IBAN.KeyPress, AddressOf OnIbanKeyEnterToTab
                AddHandler TB_BIC.KeyPress, AddressOf OnBicKeyEnterToTab
                AddHandler NUD_Alert1().ValueChanged, AddressOf OnAlert1ValueChanged
                AddHandler NUD_Alert1().KeyPress, AddressOf OnAlert1KeyDecimalSeparator
                AddHandler NUD_Alert1().KeyDown, AddressOf OnAlert1KeyEnterToTab
                AddHandler NUD_Alert1().Enter, AddressOf OnAlert1Enter
                AddHandler NUD_Alert2.ValueChanged, AddressOf OnAlert2ValueChanged
                AddHandler NUD_Alert2.KeyPress, AddressOf OnAlert2KeyDecimalSeparator
                AddHandler NUD_Alert2.KeyDown, AddressOf OnAlert2KeyEnterToTab
                AddHandler NUD_Alert2.Enter, AddressOf OnAlert2Enter
                AddHandler NUD_Alert3().ValueChanged, AddressOf OnAlert3ValueChanged
                AddHandler NUD_Alert3().KeyPress, AddressOf OnAlert3KeyDecimalSeparator
                AddHandler NUD_Alert3().KeyDown, AddressOf OnAlert3KeyEnterToTab
                AddHandler NUD_Alert3().Enter, AddressOf OnAlert3Enter
                AddHandler CB_Notification.KeyDown, AddressOf OnNotificationKeyEnterToTab
                AddHandler Btn_CBModify().Click, AddressOf OnCardDebitModifyClicked
                AddHandler Btn_CBAdd().Click, AddressOf OnCardDebitAddClicked
                AddHandler Btn_CBUp().Click, AddressOf OnMoveUpClicked
                AddHandler Btn_CBDown().Click, AddressOf OnMoveDownClicked
                ' The card grid is read through CellValueNeeded and written through
                ' CellValuePushed. In virtual mode an edit that the pushed handler does not store
                ' is lost the next time the cell is redrawn.
                AddHandler DGV_CB().CellValueNeeded, AddressOf OnCellValueNeeded
                AddHandler DGV_CB().CellValuePushed, AddressOf CommitCbCheckChange
                AddHandler DGV_CB().CellDoubleClick, AddressOf RefreshOnCellClick
                AddHandler DGV_CB().MouseDown, AddressOf OnCardDebitGridRightMouse
                ' A check box cell's new state is committed only when its edit ends, so ending the
                ' edit on mouse up lets a click reach CellValuePushed at once rather than when the
                ' user leaves the cell.
                AddHandler DGV_CB().CellMouseUp, AddressOf EndEditOnCheckColumns
                AddHandler DGV_CB().LostFocus, AddressOf OnSelectionRefreshed
                ' The context menu items and the buttons above have separate handlers for editing,
                ' adding and moving cards, so a change to one action must be made in both places.
                AddHandler TSMI_CBModify.Click, AddressOf OnCardDebitModifyMenuClicked
                AddHandler TSMI_CBAdd.Click, AddressOf OnCardDebitAddMenuClicked
                AddHandler TSMI_CBDelete.Click, AddressOf OnCardDebitDeleteMenuClicked
                AddHandler TSMI_CBFirst.Click, AddressOf OnMoveToTopMenuClicked
                AddHandler TSMI_CBUp.Click, AddressOf OnMoveUpMenuClicked
                AddHandler TSMI_CBDown.Click, AddressOf OnMoveDownMenuClicked
                AddHandler TSMI_CBLast.Click, AddressOf OnMoveToBottomMenuClicked
                ' Closed fires however the menu is dismissed, whether an item was chosen or not.
                AddHandler ContextMenu_CB.Closed, AddressOf ProcessEventsOnDropDownClosed
                AddHandler Btn_ChequeModify().Click, AddressOf OnCheckBookEditClicked
                AddHandler Btn_ChequeAdd().Click, AddressOf OnCheckBookAddClicked
                AddHandler DGV_CheckBook().CellDoubleClick, AddressOf HandleCheckBookCellClick
                ' The cheque grid works from stored values through CellValueChanged rather than
                ' virtual mode. It uses the same mouse up handling for its check box column for
                ' the same commit reason.
                AddHandler DGV_CheckBook().CellValueChanged, AddressOf ToggleCheckBookArchived
                AddHandler DGV_CheckBook().MouseDown, AddressOf OnCheckBookGridRightMouse
                AddHandler DGV_CheckBook().CellMouseUp, AddressOf EndEditOnCheckBookColumn
                AddHandler DGV_CheckBook().LostFocus, AddressOf OnCheckBookSelectionRefreshed
                AddHandler TSMI_ChequeModify().Click, AddressOf OnCheckBookEditMenuClicked
                AddHandler TSMI_ChequeAdd().Click, AddressOf OnCheckBookAddMenuClicked
                AddHandler TSMI_ChequeDelete().Click, AddressOf OnCheckBookDeleteMenuClicked
                AddHandler ContextMenu_Cheque().Closed, AddressOf ProcessCheckBookEventsOnDropDownClosed
                AddHandler TV_Account.Enter, AddressOf OnTreeSelectionChanged
                AddHandler Btn_HolderAssociate().Click, AddressOf OnAddHolderClicked
                AddHandler Btn_HolderDelete().Click, AddressOf OnRemoveHolderClicked
                AddHandler TV_Holder().AfterSelect, AddressOf OnHolderNodeSelected
                ' NodeMouseClick fires for any mouse button on a node, including a click on the
                ' node that is already selected, which AfterSelect does not report.
                AddHandler TV_Holder().NodeMouseClick, AddressOf OnTreeNodeMouseClick
                AddHandler CB_CheckBalance().CheckedChanged, AddressOf OnCheckBalanceCheckedChanged
                AddHandler NUD_NbMonthToDisplayDate().KeyDown, AddressOf OnNbMonthToDisplayDateKeyDown
                AddHandler NUD_NbMonthToDisplayDate().Enter, AddressOf OnNbMonthToDisplayDateEnter
                AddHandler CB_CheckBalance().KeyDown, AddressOf OnCheckBalanceKeyDown
                AddHandler CB_CheckPointed().KeyDown, AddressOf OnCheckPointedKeyDown
                AddHandler CB_AddLine().KeyDown, AddressOf OnAddLineKeyDown
                AddHandler CB_CheckDate().KeyDown, AddressOf OnCheckDateKeyDown
                AddHandler B_DocCurrentDirectory().Click, AddressOf OnBrowseFolderClick
                AddHandler TB_DocCurrentDirectory().KeyPress, AddressOf OnDocCurrentDirectoryKeyPress
                ' Both decimal settings react through ValueChanged, so a value set from code also
                ' reformats the amounts, just as a user change does.
                AddHandler NUD_NbDecimalMax().ValueChanged, AddressOf OnFormatAllTransactions
                AddHandler NUD_NbDecimalMax().KeyDown, AddressOf OnNbDecimalMaxKeyDown
                AddHandler NUD_NbDecimalMax().Enter, AddressOf OnNbDecimalMaxEnter
                AddHandler NUD_NbDecimalDisplay().ValueChanged, AddressOf OnRefreshTransactionFormats
                AddHandler NUD_NbDecimalDisplay().KeyDown, AddressOf OnNbDecimalDisplayKeyDown
                AddHandler NUD_NbDecimalDisplay().Enter, AddressOf OnNbDecimalDisplayEnter
                AddHandler TB_RefMask().KeyPress, AddressOf OnRefMaskKeyPress

            End If

        Catch ex As Exception
            ' The exception is not rethrown, so the caller continues as if wiring had succeeded.
            ' The message and stack trace are combined into the dialog text, and the caption comes
            ' from StringLookup.
            BddMod.oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, StringLookup.GetString(1398029793), MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

End Class
