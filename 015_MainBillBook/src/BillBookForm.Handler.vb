Imports GesFineBdd.BddMod

Partial Public Class BillBookForm
    Inherits Form

    Friend WithEvents PrintPreviewMenuItem As ToolStripMenuItem
    Friend WithEvents PrintRunMenuItem As ToolStripMenuItem
    Friend WithEvents PrintNameTextBox As ToolStripTextBox
    Private oAmountToolTip As ToolTip

#Region "Form signals handler"
    ''' <summary>
    ''' Wires every control event of the window to its handler. It must run before the window is
    ''' created; afterwards it returns at once, so a second call never attaches handlers twice.
    ''' </summary>
    Public Sub Handler_F_BBM()
        Try
            ' Created turns True once the window exists, which is what keeps repeated calls from
            ' doubling every subscription below.
            If Me.Created Then Exit Sub
            AddHandler GetContextMenuStrip1.Opening, AddressOf Me.UpdateToolbarState
            AddHandler GetContextMenuStrip1.Closed, AddressOf Me.OnDropDownClosed
            AddHandler GetDataGridView2.CellValueNeeded, AddressOf Me.FormatCellValue
            AddHandler GetDataGridView2.CellValuePushed, AddressOf Me.ToggleCheckboxValue
            AddHandler GetDataGridView2.CellFormatting, AddressOf Me.FormatCellColor
            AddHandler GetDataGridView2.CellToolTipTextNeeded, AddressOf Me.ShowCellToolTip
            AddHandler GetDataGridView2.CellClick, AddressOf Me.OnGridCellOpenLinkClicked
            AddHandler GetDataGridView2.CellDoubleClick, AddressOf Me.HandleCellClick
            AddHandler GetDataGridView2.CellMouseEnter, AddressOf Me.OnGridCellMouseEnterHandCursor
            AddHandler GetDataGridView2.CellMouseLeave, AddressOf Me.OnGridCellMouseLeaveDefaultCursor
            AddHandler GetDataGridView2.CellMouseUp, AddressOf Me.OnGridCellMouseDownEndEdit
            AddHandler GetDataGridView2.LostFocus, AddressOf Me.OnGridLostFocusResetSelection
            AddHandler GetDataGridView2.ColumnWidthChanged, AddressOf Me.OnMainGridColumnWidthChanged
            AddHandler GetDataGridView2.ColumnDisplayIndexChanged, AddressOf Me.OnMainGridColumnDisplayIndexChanged
            AddHandler GetDataGridView2.ColumnHeaderMouseClick, AddressOf Me.HandleHeaderSortClick
            AddHandler GetDataGridView2.MouseDown, AddressOf Me.OnGridMouseRightSelect
            AddHandler GetDataGridView1.LostFocus, AddressOf Me.OnSecondGridResetSelection
            AddHandler GetDataGridView1.ColumnWidthChanged, AddressOf Me.OnSecondGridColumnWidthChanged
            AddHandler RefreshButton.Click, AddressOf Me.OnRefreshRequested
            AddHandler GetToolStripButton2.Click, AddressOf Me.OnOpenSecondaryFormClicked
            AddHandler GetToolStripButton3.Click, AddressOf Me.OnFirstActionClicked
            AddHandler GetToolStripButton4.Click, AddressOf Me.OnReloadDataClicked
            AddHandler GetToolStripButton6.Click, AddressOf Me.OnSecondActionClicked
            AddHandler GetToolStripButton7.Click, AddressOf Me.OnCalcClicked
            AddHandler SearchButton.Click, AddressOf Me.OnSearchClicked
            AddHandler GetCheckBox1.CheckedChanged, AddressOf Me.OnRefreshTypeZeroClicked
            AddHandler GetToolStripMenuItem3.Click, AddressOf Me.OnOpenDetailFormClicked
            AddHandler GetToolStripMenuItem4.Click, AddressOf Me.OnFirstPanelCheckToggled
            AddHandler GetToolStripMenuItem6.Click, AddressOf Me.OnSecondGridVisibleCheckChanged
            AddHandler GetToolStripMenuItem5.Click, AddressOf Me.OnSplitPanelCheckToggled
            AddHandler GetToolStripMenuItem7.Click, AddressOf Me.OnRefreshAltClicked
            AddHandler GetToolStripMenuItem8.Click, AddressOf Me.OnOpenThirdFormClicked
            AddHandler GetToolStripMenuItem9.Click, AddressOf Me.OnFlClicked
            AddHandler GetToolStripMenuItem10.Click, AddressOf Me.OnThirdActionClicked
            AddHandler GetToolStripMenuItem12.Click, AddressOf Me.OnFourthActionClicked
            AddHandler GetToolStripMenuItem11.Click, AddressOf Me.OnGridRowCheckToggled
            AddHandler GetToolStripMenuItem1.Click, AddressOf Me.OnColumnLayoutPluginRequested
            AddHandler GetToolStripMenuItem2.Click, AddressOf Me.OnApplyDefaultColumnsClicked
            ' Hooked on DropDownOpening rather than Click, so it runs each time the print menu
            ' opens, before its items are shown.
            AddHandler GetToolStripDropDownButton2.DropDownOpening, AddressOf Me.OnLoadPrintProfileClicked
            AddHandler GetToolStripMenuItem13.Click, AddressOf Me.OnPrintSettingsClicked
            AddHandler GetToolStripMenuItem14.Click, AddressOf Me.OnPageSetupClicked
            AddHandler PrintPreviewMenuItem.Click, AddressOf Me.OnPrintPreviewClicked
            AddHandler PrintRunMenuItem.Click, AddressOf Me.OnPrintClicked
            AddHandler GetComboBox2.SelectedIndexChanged, AddressOf Me.OnDateRangeChanged
            AddHandler MaxDateComboBox.SelectedIndexChanged, AddressOf Me.ApplyMaxDateSelection
            ' The picker is cast to Control for KeyPress and Validated and to DateTimePicker for
            ' the date events. Each pair of lines handles the start picker (2) and then the end
            ' picker (1), and that pairing must match the one in Translate_F_BBM.
            AddHandler CType(GetBufferedDateTimePicker2, Control).KeyPress, AddressOf Me.TextBoxKeyPressEnterToTab
            AddHandler CType(GetBufferedDateTimePicker1, Control).KeyPress, AddressOf Me.TextBoxKeyPressEnterToTabAlt
            AddHandler CType(GetBufferedDateTimePicker2, Control).Validated, AddressOf Me.ResetMinDateFilter
            AddHandler CType(GetBufferedDateTimePicker1, Control).Validated, AddressOf Me.ResetMaxDateFilter
            AddHandler CType(GetBufferedDateTimePicker2, DateTimePicker).ValueChanged, AddressOf Me.OnMinDateValueChanged
            AddHandler CType(GetBufferedDateTimePicker1, DateTimePicker).ValueChanged, AddressOf Me.OnMaxDateValueChanged
            ' DropDown and CloseUp are paired for each picker. Adding or removing one side without
            ' the other leaves the matching handler unbalanced.
            AddHandler CType(GetBufferedDateTimePicker2, DateTimePicker).DropDown, AddressOf Me.UnsubscribeMinDatePicker
            AddHandler CType(GetBufferedDateTimePicker1, DateTimePicker).DropDown, AddressOf Me.UnsubscribeMaxDatePicker
            AddHandler CType(GetBufferedDateTimePicker2, DateTimePicker).CloseUp, AddressOf Me.SubscribeMinDatePicker
            AddHandler CType(GetBufferedDateTimePicker1, DateTimePicker).CloseUp, AddressOf Me.SubscribeMaxDatePicker
            AddHandler GetComboBox4.KeyDown, AddressOf Me.ComboBoxKeyEnterToTab
            AddHandler GetComboBox4.SelectedIndexChanged, AddressOf Me.ApplySelectedHolderOnEnter
            AddHandler GetComboBox3.KeyDown, AddressOf Me.ComboBoxKeyEnterToTabAlt
            AddHandler GetComboBox3.SelectedIndexChanged, AddressOf Me.ApplySelectedHolderOnChange
            AddHandler GetComboBox6.KeyDown, AddressOf Me.ComboBoxKeyEnterToTabThird
            AddHandler GetComboBox6.SelectedIndexChanged, AddressOf Me.SetOperatorDisplayFirst
            AddHandler GetNumericUpDown2.ValueChanged, AddressOf Me.FormatTransactionFirst
            AddHandler GetNumericUpDown2.KeyPress, AddressOf Me.NumericKeyDecimalSeparatorFirst
            AddHandler GetNumericUpDown2.KeyDown, AddressOf Me.NumericKeyEnterToTabFirst
            AddHandler GetNumericUpDown2.Enter, AddressOf Me.SelectNumericFirst
            AddHandler LogicalOperatorComboBox.KeyDown, AddressOf Me.ComboBoxKeyEnterToTabFourth
            AddHandler LogicalOperatorComboBox.SelectedIndexChanged, AddressOf Me.SetOperatorDisplaySecond
            AddHandler GetNumericUpDown1.ValueChanged, AddressOf Me.FormatTransactionSecond
            AddHandler GetNumericUpDown1.KeyPress, AddressOf Me.NumericKeyDecimalSeparatorSecond
            AddHandler GetNumericUpDown1.KeyDown, AddressOf Me.NumericKeyEnterToTabSecond
            AddHandler GetNumericUpDown1.Enter, AddressOf Me.SelectNumericSecond
            AddHandler GetTextBox1.KeyPress, AddressOf Me.TextBoxKeyPressEnterToTabThird
            AddHandler GetTextBox1.Validated, AddressOf Me.ApplySelectedHolderWhenTableLoaded
        Catch ex As Exception
            ' Any failure here leaves the handlers added before it attached and the rest missing,
            ' so the order of these lines decides what still works.
            oMsg.ShowDialog(ex.Message + Environment.NewLine + ex.StackTrace, Me.Name, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

#End Region

#Region " Function "
    ''' <summary>
    ''' Loads the translated texts into the given form. Returns False on any exception without
    ''' reporting it, and leaves every text set before the failure in place. Settings are read under
    ''' Me.Name, not under the name of oF_BBM.
    ''' </summary>
    Public Function Translate_F_BBM(oF_BBM As BillBookForm) As Boolean
        Try
            'Structures utilisés dans les traductions ci-dessous
            oF_BBM.GetLabel7.Text = oRM.GetString("M_L_StartDate.Text")
            oF_BBM.GetLabel8.Text = oRM.GetString("M_L_EndDate.Text")
            oF_BBM.GetLabel4.Text = oRM.GetString("M_L_PeriodicKind.Text")
            oF_BBM.GetLabel6.Text = oRM.GetString("M_L_FTV.Text")

            Dim iDateMaxInteger As Integer = GetXml_KeyInteger(XmlDocReference, KeyXml.PreferenceDateMaxInteger.ToString, Me.Name)
            Dim iDateMinInteger As Integer = GetXml_KeyInteger(XmlDocReference, KeyXml.PreferenceDateMinInteger.ToString, Me.Name)

            Get_DateMinCombo(oF_BBM.GetComboBox2, KeyCombo.BB_M_SearchMonth.ToString, CType(iDateMaxInteger, CalendarDateMinFromDateMax), BillBookVariable.bGlobalInProgress)
            oF_BBM.GetLabel5.Text = oRM.GetString("M_TSL_Month.Text")

            Get_DateMaxCombo(oF_BBM.MaxDateComboBox, KeyCombo.BB_M_SearchYear.ToString, CType(iDateMinInteger, CalendarDateMaxFromToday), BillBookVariable.bGlobalInProgress)
            ' The start picker (2) takes the DateMax-based setting and the end picker (1) takes
            ' the DateMin-based one, matching the two combos above.
            Get_DateMaxDTP(oF_BBM.GetBufferedDateTimePicker2, CType(iDateMaxInteger, CalendarDateMinFromDateMax), oF_BBM.GetBufferedDateTimePicker1, CType(iDateMinInteger, CalendarDateMaxFromToday), BillBookVariable.bGlobalInProgress, False)

            oF_BBM.GetLabel3.Text = oRM.GetString("M_TSL_PeriodicKind.Text")
            ' The combo's current SelectedValue is passed in so a reload can keep the user's
            ' choice instead of resetting the filter.
            Get_TransactionPeriodicKindCombo(oF_BBM.GetComboBox4, KeyCombo.BB_M_SearchTransactionPeriodicKind.ToString, True, CType(oF_BBM.GetComboBox4.SelectedValue, TCPType), BillBookVariable.bGlobalInProgress)

            oF_BBM.GetLabel1.Text = oRM.GetString("M_TSL_Kind.Text")
            ' Same here: the current kind selection is passed back in.
            Get_TransactionKindComboSearch(oF_BBM.GetComboBox3, KeyCombo.BB_M_SearchTransactionKind.ToString, CType(oF_BBM.GetComboBox3.SelectedValue, TCType), BillBookVariable.bGlobalInProgress)

            oF_BBM.GetLabel9.Text = oRM.GetString("M_TSL_Amount.Text")
            ' One ToolTip component is created on the first call and reused afterwards. AutoPopDelay is in milliseconds,
            ' so 10000 keeps the hint visible for 10 seconds.
            If oF_BBM.oAmountToolTip Is Nothing Then oF_BBM.oAmountToolTip = New ToolTip
            Dim oToolTip As ToolTip = oF_BBM.oAmountToolTip
            oToolTip.AutoPopDelay = 10000
            ' Both amount boxes share one tooltip text.
            oToolTip.SetToolTip(oF_BBM.GetNumericUpDown2, oRM.GetString("M_TSNUD_Amount.Tooltip"))
            oToolTip.SetToolTip(oF_BBM.GetNumericUpDown1, oRM.GetString("M_TSNUD_Amount.Tooltip"))

            'Il faut mettre à jour le combo des opérateurs d'abord
            Get_OperatorCombo(oF_BBM.GetComboBox6, oF_BBM.LogicalOperatorComboBox, oF_BBM.GetComboBox6.SelectedIndex, oF_BBM.LogicalOperatorComboBox.SelectedIndex, BillBookVariable.bGlobalInProgress)
            ' This reads the selections just rebuilt by Get_OperatorCombo, so it has to stay after
            ' that call.
            Set_OperatorNUDDisplay(oF_BBM.GetComboBox6, oF_BBM.LogicalOperatorComboBox, oF_BBM.GetNumericUpDown1)

            oF_BBM.GetLabel2.Text = oRM.GetString("M_TSL_Nature.Text")
            oF_BBM.GetCheckBox1.Text = oRM.GetString("Both.Text")
            oF_BBM.SearchButton.ToolTipText = oRM.GetString("Expense.Plural.Text")

            oF_BBM.GetToolStripLabel1.Text = oRM.GetString("M_TSL_Comment.Text")

            oF_BBM.RefreshButton.Text = oRM.GetString("Clean.Out.Capitalize.Text")
            oF_BBM.GetToolStripButton2.Text = oRM.GetString("M_TSMI_SearchAdvanced.Text")
            oF_BBM.GetToolStripButton3.Text = oRM.GetString("M_TSMI_SearchSort.Text")
            oF_BBM.GetToolStripButton4.Text = oRM.GetString("Move.Element.Text")
            oF_BBM.GetToolStripButton6.Text = oRM.GetString("Modify.NoAccountKey.Sentence")
            oF_BBM.GetToolStripButton7.Text = oRM.GetString("CutItem.Text")
            oF_BBM.GetToolStripMenuItem3.Text = oRM.GetString("M_TSMI_SearchAdvanced.Text")
            oF_BBM.GetToolStripMenuItem4.Text = oRM.GetString("M_TSMI_DelItem.Text")
            oF_BBM.GetToolStripMenuItem6.Text = oRM.GetString("Modify.NoAccountKey.Sentence")
            oF_BBM.GetToolStripMenuItem5.Text = oRM.GetString("Move.Element.Text")
            oF_BBM.GetToolStripMenuItem7.Text = oRM.GetString("Clean.Out.Capitalize.Text")
            oF_BBM.GetToolStripMenuItem8.Text = oRM.GetString("Cancel.Text")
            oF_BBM.GetToolStripMenuItem10.Text = oRM.GetString("M_TSMI_SearchSort.Text")
            oF_BBM.GetToolStripMenuItem12.Text = oRM.GetString("Filter.Capitalize.Text")

            oF_BBM.GetToolStripMenuItem9.Text = oRM.GetString("M_TSMI_SearchCleanRange.Text")
            oF_BBM.GetToolStripMenuItem11.Text = oRM.GetString("Add.Element.Text")

            'Pour les colonnes de la DataGridView
            'Info générale
            oF_BBM.GetDataGridViewImageColumn1.HeaderText = String.Empty
            ' The image columns show no header text. The tooltip is the only label the user sees
            ' for them.
            oF_BBM.GetDataGridViewImageColumn1.ToolTipText = oRM.GetString("M_GDGVTCol_UniqueID.Tooltip")
            oF_BBM.GetDataGridViewImageColumn3.HeaderText = String.Empty
            oF_BBM.GetDataGridViewImageColumn3.ToolTipText = oRM.GetString("M_CMS_StateLineTransaction_DateCashing.Text")
            oF_BBM.GetDataGridViewImageColumn2.HeaderText = String.Empty
            oF_BBM.GetDataGridViewImageColumn2.ToolTipText = oRM.GetString("M_CMS_StateLineTransaction_CheckOK.Text")
            oF_BBM.GetDataGridViewImageColumn4.HeaderText = String.Empty
            oF_BBM.GetDataGridViewImageColumn4.ToolTipText = oRM.GetString("M_ColSortableCheckDepositMainBillBook.ToolTipText")
            oF_BBM.GetDataGridViewImageColumn5.HeaderText = String.Empty
            oF_BBM.GetDataGridViewImageColumn5.ToolTipText = oRM.GetString("M_GDGVTColCheckDeposit.ToolTipText")

            oF_BBM.GetDataGridViewCheckBoxColumn1.HeaderText = oRM.GetString("Date.Text")
            oF_BBM.GetDataGridViewTextBoxColumn9.HeaderText = oRM.GetString("M_TSL_Kind.Text")
            oF_BBM.GetDataGridViewTextBoxColumn6.HeaderText = oRM.GetString("M_GDGVTColTCSoldeBook.Text")
            oF_BBM.GetDataGridViewTextBoxColumn7.HeaderText = oRM.GetString("Cash.Text")
            oF_BBM.GetDataGridViewTextBoxColumn8.HeaderText = oRM.GetString("Check.Plural.Text")
            oF_BBM.GetDataGridViewTextBoxColumn5.HeaderText = oRM.GetString("M_TSL_PeriodicKind.Text")
            oF_BBM.GetDataGridViewTextBoxColumn10.HeaderText = oRM.GetString("M_CMS_OtherTransaction.Text")
            oF_BBM.GetDataGridViewTextBoxColumn11.HeaderText = oRM.GetString("M_GDGVTColTransfer.Text")
            oF_BBM.AmountColumn.HeaderText = oRM.GetString("M_TSL_Amount.Text")
            oF_BBM.GetDataGridViewTextBoxColumn13.HeaderText = oRM.GetString("BillBook.Text")
            oF_BBM.GetDataGridViewTextBoxColumn14.HeaderText = oRM.GetString("Account.Text")

            'Pour la DGV_Summary
            'Remplissage arbitraire pour avoir un header de 2 ligne et un size approprié des rows
            oF_BBM.GetDataGridView1.RowTemplate.Height = 20
            ' Rows are added only when the grid is empty, so translating again only rewrites the
            ' texts and never adds extra rows. Row 0 uses cells 0 to 3, so the summary grid needs
            ' at least four columns or the With block throws and the function returns False.
            If oF_BBM.GetDataGridView1.Rows.Count = 0 Then oF_BBM.GetDataGridView1.Rows.Add(2)
            With oF_BBM.GetDataGridView1
                .Rows(0).Cells(0).Value = oRM.GetString("M_GDGVTColTCSoldeHand.HeaderText")
                .Rows(0).Cells(1).Value = oRM.GetString("M_GDGVTColTCSoldeBook.HeaderText")
                .Rows(0).Cells(2).Value = oRM.GetString("Confirm.Capitalize.Text")
                .Rows(0).Cells(3).Value = oRM.GetString("Forecast.Capitalize.Text")
                ' Only the first cell of row 1 gets a label. The other cells of that row are left
                ' as they are.
                .Rows(1).Cells(0).Value = oRM.GetString("M_TSL_Amount.Text")
            End With
            ' These column headers repeat the texts of row 0, so each header and its cell stay in
            ' step when the language changes.
            oF_BBM.GetDataGridViewTextBoxColumn1.HeaderText = oRM.GetString("M_GDGVTColTCSoldeHand.HeaderText")
            oF_BBM.GetDataGridViewTextBoxColumn2.HeaderText = oRM.GetString("M_GDGVTColTCSoldeBook.HeaderText")
            oF_BBM.ConfirmColumn.HeaderText = oRM.GetString("Confirm.Capitalize.Text")
            oF_BBM.GetDataGridViewTextBoxColumn4.HeaderText = oRM.GetString("Forecast.Capitalize.Text")
            oF_BBM.GetToolStripDropDownButton1.Text = oRM.GetString("M_TSB_Solde.Text")

            ' These three resource keys come from StringLookup.ao instead of a literal. The lookup
            ' must return an existing key, otherwise the label stays unset.
            oF_BBM.GetToolStripMenuItem1.Text = oRM.GetString(StringLookup.ao(-1841033907))
            oF_BBM.GetToolStripMenuItem2.Text = oRM.GetString(StringLookup.ao(-1841033888))
            oF_BBM.GetToolStripDropDownButton2.Text = oRM.GetString(StringLookup.ao(-1841033867))
            oF_BBM.GetToolStripMenuItem13.Text = oRM.GetString("Template.Text")
            oF_BBM.GetToolStripMenuItem14.Text = oRM.GetString("Choose.Text")
            oF_BBM.PrintPreviewMenuItem.Text = oRM.GetString("M_TSMI_PrintPreview.Text")
            oF_BBM.PrintRunMenuItem.Text = oRM.GetString("M_TSMI_PrintRun.Text")
            oF_BBM.PrintNameTextBox.ToolTipText = oRM.GetString("M_TSMI_PrintName_TooltipText")


            ' True is returned only when every assignment above has run.
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
#End Region

End Class
