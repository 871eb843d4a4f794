Imports GesFineBdd

Partial Public Class SelectAccountForm
    Inherits Form

    ''' <summary>
    ''' Ajout des event handlers
    ''' </summary>
    Private Sub InitializeEvents()
        ' If a control getter throws, wiring stops at that line. Handlers attached before it stay
        ' attached, and every later one is missing.
        Try
            ' Once the window has been created this whole method does nothing, so it has to be
            ' called before the form is first shown. Otherwise not even the Load handler gets
            ' attached.
            If Not Me.Created Then

                ' Load is raised during the first display, so it can only be caught if it is wired
                ' before creation.
                AddHandler Load, AddressOf OnFormLoad
                AddHandler Shown, AddressOf ReleaseTopMost
                AddHandler FormClosing, AddressOf OnFormClosing
                AddHandler FormClosed, AddressOf OnFormClosed

                AddHandler TV_Account.AfterSelect, AddressOf OnTreeNodeSelected
                AddHandler TC_Account.SelectedIndexChanged, AddressOf OnTabIndexSynced
                AddHandler Button41().Click, AddressOf SaveAccount
                AddHandler Button42().Click, AddressOf OnCloseClick
                AddHandler TB_Account.Validated, AddressOf ValidateAccountName
                AddHandler TB_Account.KeyPress, AddressOf OnAccountKeyPress
                AddHandler Button3.Click, AddressOf OnCurrencyClick
                AddHandler Button67().Click, AddressOf OnConvertAmountClick
                AddHandler CB_Currency.KeyDown, AddressOf OnComboBoxKeyDown
                AddHandler Button47().Click, AddressOf OnAddClassificationClick
                AddHandler Button46().Click, AddressOf OnEditClassificationClick
                AddHandler Button48().Click, AddressOf OnDeleteClassificationClick
                AddHandler CB_Classification().KeyPress, AddressOf OnNameKeyPress
                ' SelectedIndexChanged is also raised when code changes the selection, not only
                ' the user. OnModeChanged can therefore run while the form is being filled.
                AddHandler CB_Kind.SelectedIndexChanged, AddressOf OnModeChanged
                AddHandler CB_Kind.KeyDown, AddressOf OnNameComboKeyDown
                ' Switching between two radio buttons in the same group raises CheckedChanged on
                ' both of them. One selection change therefore runs both this handler and the one
                ' below, so each handler has to check the current Checked state.
                AddHandler RadioButton1.CheckedChanged, AddressOf OnPrimaryOptionChanged
                AddHandler RadioButton2.CheckedChanged, AddressOf OnSecondaryOptionChanged
                AddHandler TC_KindPaid.SelectedIndexChanged, AddressOf OnTabSelectionChanged
                AddHandler ComboBox1.KeyDown, AddressOf ComboBoxKeyEnterToTab
                ' Each numeric field gets its own group of ValueChanged, KeyPress, KeyDown and
                ' Enter handlers. A new numeric field needs the same group wired to its own
                ' methods.
                AddHandler NumericUpDown1.ValueChanged, AddressOf NumericFormatOnChange
                AddHandler NumericUpDown1.KeyPress, AddressOf NumericKeyDecimalSeparator
                AddHandler NumericUpDown1.KeyDown, AddressOf NumericKeyEnterToTab
                AddHandler NumericUpDown1.Enter, AddressOf NumericSelectFormTypeOne
                AddHandler DGV_Rate.LostFocus, AddressOf ToggleGridMultiSelect
                AddHandler DateTimePicker1.KeyPress, AddressOf TextBoxKeyEnterToTab
                AddHandler CheckBox1.CheckedChanged, AddressOf ApplyAccountRestrictions
                AddHandler CheckBox1.KeyDown, AddressOf ComboBoxKeyEnterToTabTwo
                AddHandler DateTimePicker2.KeyPress, AddressOf TextBoxKeyEnterToTabTwo
                ' CellValueNeeded is raised only while the grid's VirtualMode is on. In that mode
                ' FormatCellValue supplies what each cell displays.
                AddHandler DGV_Rate.CellValueNeeded, AddressOf FormatCellValue
                AddHandler NumericUpDown3.KeyDown, AddressOf NumericKeyEnterToTabTwo
                AddHandler NumericUpDown3.Enter, AddressOf NumericSelectFormTypeTwo
                AddHandler NumericUpDown2.ValueChanged, AddressOf NumericFormatOnChangeTwo
                AddHandler NumericUpDown2.KeyPress, AddressOf NumericKeyDecimalSeparatorTwo
                AddHandler NumericUpDown2.KeyDown, AddressOf NumericKeyEnterToTabThree
                AddHandler NumericUpDown2.Enter, AddressOf NumericSelectFormTypeThree
                AddHandler NumericUpDown4.ValueChanged, AddressOf NumericFormatOnChangeThree
                AddHandler NumericUpDown4.KeyPress, AddressOf NumericKeyDecimalSeparatorThree
                AddHandler NumericUpDown4.KeyDown, AddressOf NumericKeyEnterToTabFour
                AddHandler NumericUpDown4.Enter, AddressOf NumericSelectFormTypeFour
                AddHandler Button1.Click, AddressOf ShowNextRateDates
                AddHandler TextBox2.KeyPress, AddressOf TextBoxKeyEnterToTabThree
                AddHandler NumericUpDown5.ValueChanged, AddressOf NumericFormatOnChangeFour
                AddHandler NumericUpDown5.KeyPress, AddressOf NumericKeyDecimalSeparatorFour
                AddHandler NumericUpDown5.KeyDown, AddressOf NumericKeyEnterToTabFive
                AddHandler NumericUpDown5.Enter, AddressOf NumericSelectFormTypeFive
                AddHandler ComboBox3.KeyDown, AddressOf ComboBoxKeyEnterToTabThree
                AddHandler ComboBox3.Validated, AddressOf SyncPaidValuePeriodSelection
                AddHandler ComboBox4.KeyDown, AddressOf ComboBoxKeyEnterToTabFour
                AddHandler ComboBox4.Validated, AddressOf SyncPaidPaymentDateSelection
                AddHandler Btn_RateAdd.Click, AddressOf AddRateUpdate
                AddHandler Btn_RateDelete.Click, AddressOf DeleteSelectedRate
                AddHandler Button2.Click, AddressOf ShowPaymentSummary
                AddHandler TextBox3.KeyPress, AddressOf TextBoxKeyEnterToTabFour
                AddHandler MaskedTextBox1.KeyPress, AddressOf TextBoxKeyEnterToTabFive
                AddHandler TextBox4.KeyPress, AddressOf TextBoxKeyEnterToTabSix
                AddHandler NUD_Alert1().ValueChanged, AddressOf NumericFormatOnChangeFive
                AddHandler NUD_Alert1().KeyPress, AddressOf NumericKeyDecimalSeparatorFive
                AddHandler NUD_Alert1().KeyDown, AddressOf NumericKeyEnterToTabSix
                AddHandler NUD_Alert1().Enter, AddressOf NumericSelectFormTypeSix
                AddHandler NUD_Alert2.ValueChanged, AddressOf NumericFormatOnChangeSix
                AddHandler NUD_Alert2.KeyPress, AddressOf OnAlert2KeyDecimalSeparator
                AddHandler NUD_Alert2.KeyDown, AddressOf OnAlert2KeyEnterToTab
                AddHandler NUD_Alert2.Enter, AddressOf OnAlert2Enter
                AddHandler NUD_Alert3().ValueChanged, AddressOf OnAlert3ValueChanged
                AddHandler NUD_Alert3().KeyPress, AddressOf OnAlert3KeyDecimalSeparator
                AddHandler NUD_Alert3().KeyDown, AddressOf OnAlert3KeyEnterToTab
                AddHandler NUD_Alert3().Enter, AddressOf OnAlert3Enter
                AddHandler CB_Notification.KeyDown, AddressOf OnCardKeyEnterToTab
                AddHandler Btn_CBModify().Click, AddressOf OnCardDebitModifyClicked
                AddHandler Btn_CBAdd().Click, AddressOf OnCardDebitAddClicked
                AddHandler Btn_CBUp().Click, AddressOf OnMoveUpClicked
                AddHandler Btn_CBDown().Click, AddressOf OnMoveDownClicked
                ' This grid also runs in virtual mode. Values come from OnCellValueNeeded, and
                ' user edits go back through the CellValuePushed handler below.
                AddHandler DGV_CB().CellValueNeeded, AddressOf OnCellValueNeeded
                AddHandler DGV_CB().CellValuePushed, AddressOf CommitCbCheckChange
                AddHandler DGV_CB().CellDoubleClick, AddressOf RefreshOnCellClick
                AddHandler DGV_CB().MouseDown, AddressOf OnCardDebitGridRightMouse
                AddHandler DGV_CB().CellMouseUp, AddressOf EndEditOnCheckColumns
                AddHandler DGV_CB().LostFocus, AddressOf OnSelectionRefreshed
                AddHandler TSMI_CBModify.Click, AddressOf OnCardDebitModifyMenuClicked
                AddHandler TSMI_CBAdd.Click, AddressOf OnCardDebitAddMenuClicked
                AddHandler TSMI_CBDelete.Click, AddressOf OnCardDebitDeleteMenuClicked
                AddHandler TSMI_CBFirst.Click, AddressOf OnMoveToTopMenuClicked
                AddHandler TSMI_CBUp.Click, AddressOf OnMoveUpMenuClicked
                AddHandler TSMI_CBDown.Click, AddressOf OnMoveDownMenuClicked
                AddHandler TSMI_CBLast.Click, AddressOf OnMoveToBottomMenuClicked
                ' Closed is raised however the context menu closes, including when the user
                ' dismisses it without choosing an item.
                AddHandler ContextMenu_CB.Closed, AddressOf ProcessEventsOnDropDownClosed
                AddHandler Btn_ChequeModify().Click, AddressOf OnCheckBookEditClicked
                AddHandler Btn_ChequeAdd().Click, AddressOf OnCheckBookAddClicked
                AddHandler DGV_CheckBook().CellDoubleClick, AddressOf HandleCheckBookCellClick
                ' CellValueChanged is raised only after an edit is committed. For a check box cell
                ' that usually means after the edit ends, not on each click.
                AddHandler DGV_CheckBook().CellValueChanged, AddressOf ToggleCheckBookArchived
                AddHandler DGV_CheckBook().MouseDown, AddressOf OnCheckBookGridRightMouse
                AddHandler DGV_CheckBook().CellMouseUp, AddressOf EndEditOnCheckBookColumn
                AddHandler DGV_CheckBook().LostFocus, AddressOf OnCheckBookSelectionRefreshed
                AddHandler TSMI_ChequeModify().Click, AddressOf OnCheckBookEditMenuClicked
                AddHandler TSMI_ChequeAdd().Click, AddressOf OnCheckBookAddMenuClicked
                AddHandler TSMI_ChequeDelete().Click, AddressOf OnCheckBookDeleteMenuClicked
                AddHandler ContextMenu_Cheque().Closed, AddressOf ProcessCheckBookEventsOnDropDownClosed
                ' The account tree handles both AfterSelect and Enter. Entering the tree runs
                ' OnTreeSelectionChanged even when the selected node stays the same.
                AddHandler TV_Account.Enter, AddressOf OnTreeSelectionChanged
                AddHandler Btn_HolderAssociate().Click, AddressOf OnAddHolderClicked
                AddHandler Btn_HolderDelete().Click, AddressOf OnRemoveHolderClicked
                AddHandler TV_Holder().AfterSelect, AddressOf OnHolderNodeSelected
                AddHandler TV_Holder().NodeMouseClick, AddressOf OnTreeNodeMouseClick
                AddHandler CheckBox12().CheckedChanged, AddressOf OnOptionCheckedChanged
                AddHandler NumericUpDown15().KeyDown, AddressOf OnFirstNumericKeyDown
                AddHandler NumericUpDown15().Enter, AddressOf OnFirstNumericEnter
                AddHandler CheckBox12().KeyDown, AddressOf OnFirstComboKeyDown
                AddHandler CheckBox44().KeyDown, AddressOf OnSecondComboKeyDown
                AddHandler CheckBox11().KeyDown, AddressOf OnThirdComboKeyDown
                AddHandler ComboBox08().KeyDown, AddressOf OnFourthComboKeyDown
                AddHandler Button21().Click, AddressOf OnBrowseFolderClick
                AddHandler TextBox19().KeyPress, AddressOf OnFirstTextKeyPress
                AddHandler NUD_NbDecimalMax().ValueChanged, AddressOf OnFormatAllTransactions
                AddHandler NUD_NbDecimalMax().KeyDown, AddressOf OnSecondNumericKeyDown
                AddHandler NUD_NbDecimalMax().Enter, AddressOf OnSecondNumericEnter
                AddHandler NUD_NbDecimalDisplay().ValueChanged, AddressOf OnRefreshTransactionFormats
                AddHandler NUD_NbDecimalDisplay().KeyDown, AddressOf OnThirdNumericKeyDown
                AddHandler NUD_NbDecimalDisplay().Enter, AddressOf OnThirdNumericEnter
                AddHandler TextBox71().KeyPress, AddressOf OnSecondTextKeyPress

            End If

        Catch ex As Exception
            ' The message shows the exception text and its stack trace. The dialog title is looked
            ' up by string id.
            BddMod.oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, StringLookup.GetString(1398029793), MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

End Class
