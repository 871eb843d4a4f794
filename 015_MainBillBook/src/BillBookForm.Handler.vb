' Connects the bill book form's controls to their handler methods and fills every caption, tooltip
' and header from the resource manager oRM. Handler_F_BBM subscribes the grids, buttons, menus,
' date pickers, combos and numeric boxes, but only while the form's handle does not yet exist.
' Translate_F_BBM reads the saved date-range preferences from the XML reference document and
' refills the filter combos, passing in each combo's current selection. It also fills the two-row
' synthesis grid. On an exception, Handler_F_BBM shows a dialog and Translate_F_BBM returns False;
' any change made before the failing step stays in place.
Imports GesFineBdd.BddMod

Partial Public Class BillBookForm
    Inherits Form

    ''' <summary>
    ''' Handler_F_BBM attaches click handlers to the two print menu items, and Translate_F_BBM sets
    ''' their texts and the text box tooltip, so all three must be assigned before either method
    ''' runs. A Nothing item raises an exception inside the Try and stops the remaining steps.
    ''' </summary>
    Friend WithEvents PrintPreviewMenuItem As ToolStripMenuItem
    Friend WithEvents PrintRunMenuItem As ToolStripMenuItem
    Friend WithEvents PrintNameTextBox As ToolStripTextBox
    ''' <summary>
    ''' Created on the first Translate_F_BBM call and then reused for both amount boxes, so calling
    ''' the translation again does not create another ToolTip component.
    ''' </summary>
    Private oAmountToolTip As ToolTip

#Region "Form signals handler"
    ''' <summary>
    ''' Performs the one-time event wiring; the handlers named here supply the grid's values,
    ''' colours, tooltips, sorting and the responses to the filter controls.
    ''' </summary>
    Public Sub Handler_F_BBM()
        Try
            ' Created becomes True once the window handle exists. After that the method does
            ' nothing, so calling it once the form is shown cannot attach a second copy of each
            ' handler.
            If Me.Created Then Exit Sub
            AddHandler GetContextMenu.Opening, AddressOf Me.UpdateToolbarState
            AddHandler GetContextMenu.Closed, AddressOf Me.OnDropDownClosed
            ' CellValueNeeded and CellValuePushed are raised only when the grid runs in virtual
            ' mode. The grid then reads and writes cell values through these two handlers instead
            ' of storing them in the cells.
            AddHandler GetMainGrid.CellValueNeeded, AddressOf Me.FormatCellValue
            AddHandler GetMainGrid.CellValuePushed, AddressOf Me.ToggleCheckboxValue
            AddHandler GetMainGrid.CellFormatting, AddressOf Me.FormatCellColor
            AddHandler GetMainGrid.CellToolTipTextNeeded, AddressOf Me.ShowCellToolTip
            AddHandler GetMainGrid.CellClick, AddressOf Me.OnGridCellOpenLinkClicked
            AddHandler GetMainGrid.CellDoubleClick, AddressOf Me.HandleCellClick
            AddHandler GetMainGrid.CellMouseEnter, AddressOf Me.OnGridCellMouseEnterHandCursor
            AddHandler GetMainGrid.CellMouseLeave, AddressOf Me.OnGridCellMouseLeaveDefaultCursor
            AddHandler GetMainGrid.CellMouseUp, AddressOf Me.OnGridCellMouseDownEndEdit
            AddHandler GetMainGrid.LostFocus, AddressOf Me.OnGridLostFocusResetSelection
            AddHandler GetMainGrid.ColumnWidthChanged, AddressOf Me.OnMainGridColumnWidthChanged
            AddHandler GetMainGrid.ColumnDisplayIndexChanged, AddressOf Me.OnMainGridColumnDisplayIndexChanged
            ' Sorting is driven by the header-click handler here, not by the grid's own column
            ' sort.
            AddHandler GetMainGrid.ColumnHeaderMouseClick, AddressOf Me.HandleHeaderSortClick
            AddHandler GetMainGrid.MouseDown, AddressOf Me.OnGridMouseRightSelect
            AddHandler GetSynthesisGrid.LostFocus, AddressOf Me.OnSecondGridResetSelection
            AddHandler GetSynthesisGrid.ColumnWidthChanged, AddressOf Me.OnSecondGridColumnWidthChanged
            AddHandler AddButton.Click, AddressOf Me.OnAddButtonClicked
            AddHandler GetModifyButton.Click, AddressOf Me.OnModifyButtonClicked
            AddHandler GetTransfersButton.Click, AddressOf Me.OnTransfersButtonClicked
            AddHandler GetSearchButton.Click, AddressOf Me.OnSearchButtonClicked
            AddHandler GetSynthesisButton.Click, AddressOf Me.OnSynthesisButtonClicked
            AddHandler GetCalcButton.Click, AddressOf Me.OnCalcClicked
            AddHandler EraseButton.Click, AddressOf Me.OnEraseClicked
            AddHandler GetArchivedDisplayCheckBox.CheckedChanged, AddressOf Me.OnArchivedDisplayChanged
            AddHandler GetModifyMenu.Click, AddressOf Me.OnModifyMenuClicked
            AddHandler GetShowArchivedMenu.Click, AddressOf Me.OnShowArchivedClicked
            AddHandler GetSynthesisMenu.Click, AddressOf Me.OnSecondGridVisibleCheckChanged
            AddHandler GetSearchMenu.Click, AddressOf Me.OnSplitPanelCheckToggled
            AddHandler GetAddMenu.Click, AddressOf Me.OnAddMenuClicked
            AddHandler GetCopyMenu.Click, AddressOf Me.OnCopyMenuClicked
            AddHandler GetDeleteMenu.Click, AddressOf Me.OnDeleteClicked
            AddHandler GetTransfersMenu.Click, AddressOf Me.OnTransfersMenuClicked
            AddHandler GetModifyAssociatedMenu.Click, AddressOf Me.OnModifyAssociatedClicked
            AddHandler GetCheckMenu.Click, AddressOf Me.OnGridRowCheckToggled
            AddHandler GetColumnDisplayMenu.Click, AddressOf Me.OnColumnLayoutPluginRequested
            AddHandler GetColumnResetMenu.Click, AddressOf Me.OnApplyDefaultColumnsClicked
            ' The handler is attached to DropDownOpening, not to Click, so it runs each time the
            ' print menu is about to open.
            AddHandler GetPrintDropDown.DropDownOpening, AddressOf Me.OnLoadPrintProfileClicked
            AddHandler GetPrintProfileMenu.Click, AddressOf Me.OnPrintSettingsClicked
            AddHandler GetPageSetupMenu.Click, AddressOf Me.OnPageSetupClicked
            AddHandler PrintPreviewMenuItem.Click, AddressOf Me.OnPrintPreviewClicked
            AddHandler PrintRunMenuItem.Click, AddressOf Me.OnPrintClicked
            AddHandler GetDateMinComboBox.SelectedIndexChanged, AddressOf Me.OnDateRangeChanged
            AddHandler MaxDateComboBox.SelectedIndexChanged, AddressOf Me.ApplyMaxDateSelection
            ' Each pair of lines handles the start picker and then the end picker, and that
            ' pairing must match the one in Translate_F_BBM.
            AddHandler GetMinDatePicker.KeyPress, AddressOf Me.TextBoxKeyPressEnterToTab
            AddHandler GetMaxDatePicker.KeyPress, AddressOf Me.TextBoxKeyPressEnterToTabAlt
            AddHandler GetMinDatePicker.Validated, AddressOf Me.ResetMinDateFilter
            AddHandler GetMaxDatePicker.Validated, AddressOf Me.ResetMaxDateFilter
            AddHandler GetMinDatePicker.ValueChanged, AddressOf Me.OnMinDateValueChanged
            AddHandler GetMaxDatePicker.ValueChanged, AddressOf Me.OnMaxDateValueChanged
            ' DropDown and CloseUp bracket the time a calendar is open; the unsubscribe handler
            ' runs on opening and the subscribe handler on closing.
            AddHandler GetMinDatePicker.DropDown, AddressOf Me.UnsubscribeMinDatePicker
            AddHandler GetMaxDatePicker.DropDown, AddressOf Me.UnsubscribeMaxDatePicker
            AddHandler GetMinDatePicker.CloseUp, AddressOf Me.SubscribeMinDatePicker
            AddHandler GetMaxDatePicker.CloseUp, AddressOf Me.SubscribeMaxDatePicker
            ' The two amount filters are wired the same way: the combo's KeyDown and
            ' SelectedIndexChanged, then the up-down's ValueChanged, KeyPress, KeyDown and Enter.
            ' The First and Second suffixes keep the two rows apart.
            AddHandler GetKindComboBox.KeyDown, AddressOf Me.ComboBoxKeyEnterToTab
            AddHandler GetKindComboBox.SelectedIndexChanged, AddressOf Me.ApplySelectedHolderOnEnter
            AddHandler GetKindTcComboBox.KeyDown, AddressOf Me.ComboBoxKeyEnterToTabAlt
            AddHandler GetKindTcComboBox.SelectedIndexChanged, AddressOf Me.ApplySelectedHolderOnChange
            AddHandler GetAmountComboBox.KeyDown, AddressOf Me.ComboBoxKeyEnterToTabThird
            AddHandler GetAmountComboBox.SelectedIndexChanged, AddressOf Me.SetOperatorDisplayFirst
            AddHandler GetAmountUpDown.ValueChanged, AddressOf Me.FormatTransactionFirst
            AddHandler GetAmountUpDown.KeyPress, AddressOf Me.NumericKeyDecimalSeparatorFirst
            AddHandler GetAmountUpDown.KeyDown, AddressOf Me.NumericKeyEnterToTabFirst
            AddHandler GetAmountUpDown.Enter, AddressOf Me.SelectNumericFirst
            AddHandler AmountTwoComboBox.KeyDown, AddressOf Me.ComboBoxKeyEnterToTabFourth
            AddHandler AmountTwoComboBox.SelectedIndexChanged, AddressOf Me.SetOperatorDisplaySecond
            AddHandler GetAmountTwoUpDown.ValueChanged, AddressOf Me.FormatTransactionSecond
            AddHandler GetAmountTwoUpDown.KeyPress, AddressOf Me.NumericKeyDecimalSeparatorSecond
            AddHandler GetAmountTwoUpDown.KeyDown, AddressOf Me.NumericKeyEnterToTabSecond
            AddHandler GetAmountTwoUpDown.Enter, AddressOf Me.SelectNumericSecond
            AddHandler GetTextBox1.KeyPress, AddressOf Me.TextBoxKeyPressEnterToTabThird
            ' Validated is raised only after focus leaves the box and validation succeeds, so the
            ' text filter is applied on leaving the field, not on each keystroke.
            AddHandler GetTextBox1.Validated, AddressOf Me.ApplySelectedHolderWhenTableLoaded
        Catch ex As Exception
            ' The dialog shows the message and stack trace, with the form name as its caption.
            ' Subscriptions made before the failure stay attached, and the ones after it are never
            ' made.
            oMsg.ShowDialog(ex.Message + Environment.NewLine + ex.StackTrace, Me.Name, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

#End Region

#Region " Function "
    ''' <summary>
    ''' All controls touched here belong to oF_BBM, but the preference lookups use Me.Name, the
    ''' instance the method is called on. Returns True only when every step completes.
    ''' </summary>
    Public Function Translate_F_BBM(oF_BBM As BillBookForm) As Boolean
        Try
            'Structures utilisés dans les traductions ci-dessous
            oF_BBM.GetDateMinLabel.Text = oRM.GetString("M_L_StartDate.Text")
            oF_BBM.GetDateMaxLabel.Text = oRM.GetString("M_L_EndDate.Text")
            oF_BBM.GetSearchLabel.Text = oRM.GetString("M_L_PeriodicKind.Text")
            oF_BBM.GetTcpLabel.Text = oRM.GetString("M_L_FTV.Text")

            ' Each preference is an integer saved per form name and cast below to a calendar enum.
            ' Note the crossover: the DateMax key feeds the start-date combo and the DateMin key
            ' feeds the end-date combo.
            Dim iDateMaxInteger As Integer = GetXml_KeyInteger(XmlDocReference, KeyXml.PreferenceDateMaxInteger.ToString, Me.Name)
            Dim iDateMinInteger As Integer = GetXml_KeyInteger(XmlDocReference, KeyXml.PreferenceDateMinInteger.ToString, Me.Name)

            ' Every combo filler in this method also receives BillBookVariable.bGlobalInProgress,
            ' read at the moment of the call.
            Get_DateMinCombo(oF_BBM.GetDateMinComboBox, KeyCombo.BB_M_SearchMonth.ToString, CType(iDateMaxInteger, CalendarDateMinFromDateMax), BillBookVariable.bGlobalInProgress)
            oF_BBM.GetDateSearchLabel.Text = oRM.GetString("M_TSL_Month.Text")

            Get_DateMaxCombo(oF_BBM.MaxDateComboBox, KeyCombo.BB_M_SearchYear.ToString, CType(iDateMinInteger, CalendarDateMaxFromToday), BillBookVariable.bGlobalInProgress)
            ' The start picker takes the DateMax-based setting and the end picker takes
            ' the DateMin-based one, matching the two combos above.
            Get_DateMaxDTP(oF_BBM.GetMinDatePicker, CType(iDateMaxInteger, CalendarDateMinFromDateMax), oF_BBM.GetMaxDatePicker, CType(iDateMinInteger, CalendarDateMaxFromToday), BillBookVariable.bGlobalInProgress, False)

            oF_BBM.GetKindLabel.Text = oRM.GetString("M_TSL_PeriodicKind.Text")
            ' SelectedValue is read before the combo is refilled and passed in. On the first call
            ' there is no selection, so CType of Nothing to the enum gives its zero value.
            Get_TransactionPeriodicKindCombo(oF_BBM.GetKindComboBox, KeyCombo.BB_M_SearchTransactionPeriodicKind.ToString, True, CType(oF_BBM.GetKindComboBox.SelectedValue, TCPType), BillBookVariable.bGlobalInProgress)

            oF_BBM.GetKindTcLabel.Text = oRM.GetString("M_TSL_Kind.Text")
            ' Follows the same pattern: the current selection is read first and handed to the
            ' filler as a TCType.
            Get_TransactionKindComboSearch(oF_BBM.GetKindTcComboBox, KeyCombo.BB_M_SearchTransactionKind.ToString, CType(oF_BBM.GetKindTcComboBox.SelectedValue, TCType), BillBookVariable.bGlobalInProgress)

            oF_BBM.GetAmountLabel.Text = oRM.GetString("M_TSL_Amount.Text")
            ' One ToolTip component is created on the first call and reused afterwards. AutoPopDelay is in milliseconds,
            ' so 10000 keeps the hint visible for 10 seconds.
            If oF_BBM.oAmountToolTip Is Nothing Then oF_BBM.oAmountToolTip = New ToolTip
            Dim oToolTip As ToolTip = oF_BBM.oAmountToolTip
            oToolTip.AutoPopDelay = 10000
            oToolTip.SetToolTip(oF_BBM.GetAmountUpDown, oRM.GetString("M_TSNUD_Amount.Tooltip"))
            oToolTip.SetToolTip(oF_BBM.GetAmountTwoUpDown, oRM.GetString("M_TSNUD_Amount.Tooltip"))

            'Il faut mettre à jour le combo des opérateurs d'abord
            Get_OperatorCombo(oF_BBM.GetAmountComboBox, oF_BBM.AmountTwoComboBox, oF_BBM.GetAmountComboBox.SelectedIndex, oF_BBM.AmountTwoComboBox.SelectedIndex, BillBookVariable.bGlobalInProgress)
            ' Runs after Get_OperatorCombo so it sees the refreshed operator selections. It
            ' receives both combos but only the second up-down.
            Set_OperatorNUDDisplay(oF_BBM.GetAmountComboBox, oF_BBM.AmountTwoComboBox, oF_BBM.GetAmountTwoUpDown)

            oF_BBM.GetTextLabel.Text = oRM.GetString("M_TSL_Nature.Text")
            oF_BBM.GetArchivedDisplayCheckBox.Text = oRM.GetString("Both.Text")
            oF_BBM.EraseButton.ToolTipText = oRM.GetString("Expense.Plural.Text")

            oF_BBM.GetFilterLabel.Text = oRM.GetString("M_TSL_Comment.Text")

            oF_BBM.AddButton.Text = oRM.GetString("Clean.Out.Capitalize.Text")
            oF_BBM.GetModifyButton.Text = oRM.GetString("M_TSMI_SearchAdvanced.Text")
            oF_BBM.GetTransfersButton.Text = oRM.GetString("M_TSMI_SearchSort.Text")
            oF_BBM.GetSearchButton.Text = oRM.GetString("Move.Element.Text")
            oF_BBM.GetSynthesisButton.Text = oRM.GetString("Modify.NoAccountKey.Sentence")
            oF_BBM.GetCalcButton.Text = oRM.GetString("CutItem.Text")
            oF_BBM.GetModifyMenu.Text = oRM.GetString("M_TSMI_SearchAdvanced.Text")
            oF_BBM.GetShowArchivedMenu.Text = oRM.GetString("M_TSMI_DelItem.Text")
            oF_BBM.GetSynthesisMenu.Text = oRM.GetString("Modify.NoAccountKey.Sentence")
            oF_BBM.GetSearchMenu.Text = oRM.GetString("Move.Element.Text")
            oF_BBM.GetAddMenu.Text = oRM.GetString("Clean.Out.Capitalize.Text")
            oF_BBM.GetCopyMenu.Text = oRM.GetString("Cancel.Text")
            oF_BBM.GetTransfersMenu.Text = oRM.GetString("M_TSMI_SearchSort.Text")
            oF_BBM.GetModifyAssociatedMenu.Text = oRM.GetString("Filter.Capitalize.Text")

            oF_BBM.GetDeleteMenu.Text = oRM.GetString("M_TSMI_SearchCleanRange.Text")
            oF_BBM.GetCheckMenu.Text = oRM.GetString("Add.Element.Text")

            'Pour les colonnes de la DataGridView
            'Info générale
            oF_BBM.GetLinkTypeColumn.HeaderText = String.Empty
            oF_BBM.GetLinkTypeColumn.ToolTipText = oRM.GetString("M_GDGVTCol_UniqueID.Tooltip")
            oF_BBM.GetLinkColumn.HeaderText = String.Empty
            oF_BBM.GetLinkColumn.ToolTipText = oRM.GetString("M_CMS_StateLineTransaction_DateCashing.Text")
            oF_BBM.GetNoteColumn.HeaderText = String.Empty
            oF_BBM.GetNoteColumn.ToolTipText = oRM.GetString("M_CMS_StateLineTransaction_CheckOK.Text")
            oF_BBM.GetMarkerColumn.HeaderText = String.Empty
            oF_BBM.GetMarkerColumn.ToolTipText = oRM.GetString("M_ColSortableCheckDepositMainBillBook.ToolTipText")
            oF_BBM.GetBudgetColumn.HeaderText = String.Empty
            oF_BBM.GetBudgetColumn.ToolTipText = oRM.GetString("M_GDGVTColCheckDeposit.ToolTipText")

            oF_BBM.GetCheckColumn.HeaderText = oRM.GetString("Date.Text")
            oF_BBM.GetKindTcColumn.HeaderText = oRM.GetString("M_TSL_Kind.Text")
            oF_BBM.GetDateColumn.HeaderText = oRM.GetString("M_GDGVTColTCSoldeBook.Text")
            oF_BBM.GetDateConfirmedColumn.HeaderText = oRM.GetString("Cash.Text")
            oF_BBM.GetOmitTransactionColumn.HeaderText = oRM.GetString("Check.Plural.Text")
            oF_BBM.GetPeriodicityColumn.HeaderText = oRM.GetString("M_TSL_PeriodicKind.Text")
            oF_BBM.GetPaymentModeColumn.HeaderText = oRM.GetString("M_CMS_OtherTransaction.Text")
            oF_BBM.GetCategoryColumn.HeaderText = oRM.GetString("M_GDGVTColTransfer.Text")
            oF_BBM.AmountColumn.HeaderText = oRM.GetString("M_TSL_Amount.Text")
            oF_BBM.GetDateDispoColumn.HeaderText = oRM.GetString("BillBook.Text")
            oF_BBM.GetNbColumn.HeaderText = oRM.GetString("Account.Text")

            'Pour la DGV_Summary
            'Remplissage arbitraire pour avoir un header de 2 ligne et un size approprié des rows
            oF_BBM.GetSynthesisGrid.RowTemplate.Height = 20
            ' Rows are added only when the grid is empty, so calling this again keeps the same two
            ' rows and only overwrites their cells instead of appending two more each time. Row 0
            ' gets the four column labels, while row 1 gets a label in its first cell only.
            If oF_BBM.GetSynthesisGrid.Rows.Count = 0 Then oF_BBM.GetSynthesisGrid.Rows.Add(2)
            With oF_BBM.GetSynthesisGrid
                .Rows(0).Cells(0).Value = oRM.GetString("M_GDGVTColTCSoldeHand.HeaderText")
                .Rows(0).Cells(1).Value = oRM.GetString("M_GDGVTColTCSoldeBook.HeaderText")
                .Rows(0).Cells(2).Value = oRM.GetString("Confirm.Capitalize.Text")
                .Rows(0).Cells(3).Value = oRM.GetString("Forecast.Capitalize.Text")
                .Rows(1).Cells(0).Value = oRM.GetString("M_TSL_Amount.Text")
            End With
            ' The synthesis grid's column headers reuse the same four resource keys written into
            ' row 0 above.
            oF_BBM.GetNameColumn.HeaderText = oRM.GetString("M_GDGVTColTCSoldeHand.HeaderText")
            oF_BBM.GetCreditColumn.HeaderText = oRM.GetString("M_GDGVTColTCSoldeBook.HeaderText")
            oF_BBM.ConfirmColumn.HeaderText = oRM.GetString("Confirm.Capitalize.Text")
            oF_BBM.GetBalanceColumn.HeaderText = oRM.GetString("Forecast.Capitalize.Text")
            oF_BBM.GetColumnDropDown.Text = oRM.GetString("M_TSB_Solde.Text")

            ' These three resource keys come from StringLookup.ao with an integer argument rather
            ' than a literal key.
            oF_BBM.GetColumnDisplayMenu.Text = oRM.GetString(StringLookup.ao(-1841033907))
            oF_BBM.GetColumnResetMenu.Text = oRM.GetString(StringLookup.ao(-1841033888))
            oF_BBM.GetPrintDropDown.Text = oRM.GetString(StringLookup.ao(-1841033867))
            oF_BBM.GetPrintProfileMenu.Text = oRM.GetString("Template.Text")
            oF_BBM.GetPageSetupMenu.Text = oRM.GetString("Choose.Text")
            oF_BBM.PrintPreviewMenuItem.Text = oRM.GetString("M_TSMI_PrintPreview.Text")
            oF_BBM.PrintRunMenuItem.Text = oRM.GetString("M_TSMI_PrintRun.Text")
            ' The print name box gets only a tooltip here; its text is left unchanged.
            oF_BBM.PrintNameTextBox.ToolTipText = oRM.GetString("M_TSMI_PrintName_TooltipText")


            ' Unlike Handler_F_BBM, a failure here shows no message. The caller learns of it only
            ' from the False result, and any texts set before the failing line remain.
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
#End Region

End Class
