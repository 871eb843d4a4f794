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

                AddHandler GetBufferedTreeView1().AfterSelect, AddressOf OnTreeNodeSelected
                AddHandler GetTabControl1().SelectedIndexChanged, AddressOf OnTabIndexSynced
                AddHandler Button41().Click, AddressOf SaveAccount
                AddHandler Button42().Click, AddressOf OnCloseClick
                AddHandler GetTextBox1().Validated, AddressOf ValidateAccountName
                AddHandler GetTextBox1().KeyPress, AddressOf OnAmountKeyPress
                AddHandler GetButton3().Click, AddressOf OnFormLoad2
                AddHandler Button67().Click, AddressOf OnConvertAmountClick
                AddHandler GetComboBox5().KeyDown, AddressOf OnComboBoxKeyDown
                AddHandler Button47().Click, AddressOf OnAddClassificationClick
                AddHandler Button46().Click, AddressOf OnEditClassificationClick
                AddHandler Button48().Click, AddressOf OnDeleteClassificationClick
                AddHandler ComboBox49().KeyPress, AddressOf OnNameKeyPress
                ' SelectedIndexChanged is also raised when code changes the selection, not only
                ' the user. OnModeChanged can therefore run while the form is being filled.
                AddHandler GetComboBox2().SelectedIndexChanged, AddressOf OnModeChanged
                AddHandler GetComboBox2().KeyDown, AddressOf OnNameComboKeyDown
                ' Switching between two radio buttons in the same group raises CheckedChanged on
                ' both of them. One selection change therefore runs both this handler and the one
                ' below, so each handler has to check the current Checked state.
                AddHandler GetRadioButton1().CheckedChanged, AddressOf OnPrimaryOptionChanged
                AddHandler GetRadioButton2().CheckedChanged, AddressOf OnSecondaryOptionChanged
                AddHandler GetTabControl3().SelectedIndexChanged, AddressOf OnTabSelectionChanged
                AddHandler GetComboBox1().KeyDown, AddressOf ComboBoxKeyEnterToTab
                ' Each numeric field gets its own group of ValueChanged, KeyPress, KeyDown and
                ' Enter handlers. A new numeric field needs the same group wired to its own
                ' methods.
                AddHandler GetNumericUpDown1().ValueChanged, AddressOf NumericFormatOnChange
                AddHandler GetNumericUpDown1().KeyPress, AddressOf NumericKeyDecimalSeparator
                AddHandler GetNumericUpDown1().KeyDown, AddressOf NumericKeyEnterToTab
                AddHandler GetNumericUpDown1().Enter, AddressOf NumericSelectFormTypeOne
                AddHandler GetDataGridView1().LostFocus, AddressOf ToggleGridMultiSelect
                AddHandler GetDateTimePicker1().KeyPress, AddressOf TextBoxKeyEnterToTab
                AddHandler GetCheckBox1().CheckedChanged, AddressOf ApplyAccountRestrictions
                AddHandler GetCheckBox1().KeyDown, AddressOf ComboBoxKeyEnterToTabTwo
                AddHandler GetDateTimePicker2().KeyPress, AddressOf TextBoxKeyEnterToTabTwo
                ' CellValueNeeded is raised only while the grid's VirtualMode is on. In that mode
                ' FormatCellValue supplies what each cell displays.
                AddHandler GetDataGridView1().CellValueNeeded, AddressOf FormatCellValue
                AddHandler GetNumericUpDown3().KeyDown, AddressOf NumericKeyEnterToTabTwo
                AddHandler GetNumericUpDown3().Enter, AddressOf NumericSelectFormTypeTwo
                AddHandler GetNumericUpDown2().ValueChanged, AddressOf NumericFormatOnChangeTwo
                AddHandler GetNumericUpDown2().KeyPress, AddressOf NumericKeyDecimalSeparatorTwo
                AddHandler GetNumericUpDown2().KeyDown, AddressOf NumericKeyEnterToTabThree
                AddHandler GetNumericUpDown2().Enter, AddressOf NumericSelectFormTypeThree
                AddHandler GetNumericUpDown4().ValueChanged, AddressOf NumericFormatOnChangeThree
                AddHandler GetNumericUpDown4().KeyPress, AddressOf NumericKeyDecimalSeparatorThree
                AddHandler GetNumericUpDown4().KeyDown, AddressOf NumericKeyEnterToTabFour
                AddHandler GetNumericUpDown4().Enter, AddressOf NumericSelectFormTypeFour
                AddHandler GetButton1().Click, AddressOf ShowNextRateDates
                AddHandler GetTextBox2().KeyPress, AddressOf TextBoxKeyEnterToTabThree
                AddHandler GetNumericUpDown5().ValueChanged, AddressOf NumericFormatOnChangeFour
                AddHandler GetNumericUpDown5().KeyPress, AddressOf NumericKeyDecimalSeparatorFour
                AddHandler GetNumericUpDown5().KeyDown, AddressOf NumericKeyEnterToTabFive
                AddHandler GetNumericUpDown5().Enter, AddressOf NumericSelectFormTypeFive
                AddHandler GetComboBox3().KeyDown, AddressOf ComboBoxKeyEnterToTabThree
                AddHandler GetComboBox3().Validated, AddressOf SyncPaidValuePeriodSelection
                AddHandler GetComboBox4().KeyDown, AddressOf ComboBoxKeyEnterToTabFour
                AddHandler GetComboBox4().Validated, AddressOf SyncPaidPaymentDateSelection
                AddHandler GetToolStripButton1().Click, AddressOf AddRateUpdate
                AddHandler GetToolStripButton2().Click, AddressOf DeleteSelectedRate
                AddHandler GetButton2().Click, AddressOf ShowPaymentSummary
                AddHandler GetTextBox3().KeyPress, AddressOf TextBoxKeyEnterToTabFour
                AddHandler GetMaskedTextBox1().KeyPress, AddressOf TextBoxKeyEnterToTabFive
                AddHandler GetTextBox4().KeyPress, AddressOf TextBoxKeyEnterToTabSix
                AddHandler NumericUpDown01().ValueChanged, AddressOf NumericFormatOnChangeFive
                AddHandler NumericUpDown01().KeyPress, AddressOf NumericKeyDecimalSeparatorFive
                AddHandler NumericUpDown01().KeyDown, AddressOf NumericKeyEnterToTabSix
                AddHandler NumericUpDown01().Enter, AddressOf NumericSelectFormTypeSix
                AddHandler GetNumericUpDown6().ValueChanged, AddressOf NumericFormatOnChangeSix
                AddHandler GetNumericUpDown6().KeyPress, AddressOf OnDayKeyDecimalSeparator
                AddHandler GetNumericUpDown6().KeyDown, AddressOf OnDayKeyEnterToTab
                AddHandler GetNumericUpDown6().Enter, AddressOf OnMinValueSelected
                AddHandler NumericUpDown03().ValueChanged, AddressOf OnDayValueLeave
                AddHandler NumericUpDown03().KeyPress, AddressOf OnPeriodKeyDecimalSeparator
                AddHandler NumericUpDown03().KeyDown, AddressOf OnPeriodKeyEnterToTab
                AddHandler NumericUpDown03().Enter, AddressOf OnPeriodValueSelected
                AddHandler GetCheckBox2().KeyDown, AddressOf OnCardKeyEnterToTab
                AddHandler ToolStripButton26().Click, AddressOf OnSortLastClicked
                AddHandler ToolStripButton25().Click, AddressOf OnSortDownClicked
                AddHandler GetToolStripButton3().Click, AddressOf OnMoveUpClicked
                AddHandler ToolStripButton27().Click, AddressOf OnMoveDownClicked
                ' This grid also runs in virtual mode. Values come from OnCellValueNeeded, and
                ' user edits go back through the CellValuePushed handler below.
                AddHandler DataGridView29().CellValueNeeded, AddressOf OnCellValueNeeded
                AddHandler DataGridView29().CellValuePushed, AddressOf CommitCbCheckChange
                AddHandler DataGridView29().CellDoubleClick, AddressOf RefreshOnCellClick
                AddHandler DataGridView29().MouseDown, AddressOf OnAccountGridRightMouse
                AddHandler DataGridView29().CellMouseUp, AddressOf EndEditOnCheckColumns
                AddHandler DataGridView29().LostFocus, AddressOf OnSelectionRefreshed
                AddHandler GetToolStripMenuItem1().Click, AddressOf OnSortLastMenuClicked
                AddHandler GetToolStripMenuItem6().Click, AddressOf OnSortDownMenuClicked
                AddHandler GetToolStripMenuItem7().Click, AddressOf OnShiftRowMenuClicked
                AddHandler GetToolStripMenuItem2().Click, AddressOf OnShiftLeftMenuClicked
                AddHandler GetToolStripMenuItem3().Click, AddressOf OnMoveUpMenuClicked
                AddHandler GetToolStripMenuItem4().Click, AddressOf OnMoveDownMenuClicked
                AddHandler GetToolStripMenuItem5().Click, AddressOf OnSelectMenuClicked
                ' Closed is raised however the context menu closes, including when the user
                ' dismisses it without choosing an item.
                AddHandler GetContextMenuStrip1().Closed, AddressOf ProcessEventsOnDropDownClosed
                AddHandler ToolStripButton53().Click, AddressOf OnCheckBookEditClicked
                AddHandler ToolStripButton52().Click, AddressOf OnCheckBookAddClicked
                AddHandler DataGridView54().CellDoubleClick, AddressOf HandleCheckBookCellClick
                ' CellValueChanged is raised only after an edit is committed. For a check box cell
                ' that usually means after the edit ends, not on each click.
                AddHandler DataGridView54().CellValueChanged, AddressOf ToggleCheckBookArchived
                AddHandler DataGridView54().MouseDown, AddressOf OnCheckBookGridRightMouse
                AddHandler DataGridView54().CellMouseUp, AddressOf EndEditOnCheckBookColumn
                AddHandler DataGridView54().LostFocus, AddressOf OnCheckBookSelectionRefreshed
                AddHandler ToolStripMenuItem56().Click, AddressOf OnCheckBookEditMenuClicked
                AddHandler ToolStripMenuItem58().Click, AddressOf OnCheckBookAddMenuClicked
                AddHandler ToolStripMenuItem59().Click, AddressOf OnCheckBookDeleteMenuClicked
                AddHandler ContextMenuStrip55().Closed, AddressOf ProcessCheckBookEventsOnDropDownClosed
                ' The account tree handles both AfterSelect and Enter. Entering the tree runs
                ' OnTreeSelectionChanged even when the selected node stays the same.
                AddHandler GetBufferedTreeView1().Enter, AddressOf OnTreeSelectionChanged
                AddHandler ToolStripButton33().Click, AddressOf OnAddHolderClicked
                AddHandler ToolStripButton34().Click, AddressOf OnRemoveHolderClicked
                AddHandler BufferedTreeView43().AfterSelect, AddressOf OnHolderNodeSelected
                AddHandler BufferedTreeView43().NodeMouseClick, AddressOf OnTreeNodeMouseClick
                AddHandler CheckBox12().CheckedChanged, AddressOf OnOptionCheckedChanged
                AddHandler NumericUpDown15().KeyDown, AddressOf OnFirstNumericKeyDown
                AddHandler NumericUpDown15().Enter, AddressOf OnFirstNumericEnter
                AddHandler CheckBox12().KeyDown, AddressOf OnFirstComboKeyDown
                AddHandler CheckBox44().KeyDown, AddressOf OnSecondComboKeyDown
                AddHandler CheckBox11().KeyDown, AddressOf OnThirdComboKeyDown
                AddHandler ComboBox08().KeyDown, AddressOf OnFourthComboKeyDown
                AddHandler Button21().Click, AddressOf OnBrowseFolderClick
                AddHandler TextBox19().KeyPress, AddressOf OnFirstTextKeyPress
                AddHandler NumericUpDown40().ValueChanged, AddressOf OnFormatAllTransactions
                AddHandler NumericUpDown40().KeyDown, AddressOf OnSecondNumericKeyDown
                AddHandler NumericUpDown40().Enter, AddressOf OnSecondNumericEnter
                AddHandler NumericUpDown37().ValueChanged, AddressOf OnRefreshTransactionFormats
                AddHandler NumericUpDown37().KeyDown, AddressOf OnThirdNumericKeyDown
                AddHandler NumericUpDown37().Enter, AddressOf OnThirdNumericEnter
                AddHandler TextBox71().KeyPress, AddressOf OnSecondTextKeyPress

            End If

        Catch ex As Exception
            ' The message shows the exception text and its stack trace. The dialog title is looked
            ' up by string id.
            BddMod.oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, StringLookup.GetString(1398029793), MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

End Class
