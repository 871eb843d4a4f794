' Sets up the budget form F_BR: it wires its control events once and fills its texts from the oRM
' resource manager. Its combo boxes and date ranges are restored from integer keys in
' XmlDocReference, and the tree grid's column headers are relabelled with years counted back from
' a reference year. Handler_F_BR must run before the window exists, because it only attaches
' handlers while Created is False. Translate_F_BR reads and writes the shared bGlobalInProgress
' flag while it fills combos, and calls DDxFormatTable only once a grid is hosted in
' SplitContainer3.Panel2. Both Translate_F_BR and DDxFormatTable report failure as False instead
' of raising.
Imports GesFineBdd

Partial Class F_BR
    Inherits System.Windows.Forms.Form

#Region "Translate"

    ''' <summary>
    ''' Attaches every UI event of the form to its handler method. The Created check makes this do
    ''' nothing once the window has been created, so it has to be called during construction. Any
    ''' exception during wiring is shown to the user through oMsg with its message and stack trace,
    ''' and is not rethrown.
    ''' </summary>
    Public Sub Handler_F_BR()
        Try
            ' AddHandler does not check for an existing subscription, so calling this twice before
            ' creation would attach each handler twice and fire each one twice per event.
            If Me.Created = False Then
                AddHandler Me.Ts_Show.Closed, AddressOf Me.Ts_Show_Closed
                AddHandler Me.Ts_Show.Opening, AddressOf Me.Ts_Show_Opening
                AddHandler Me.Ts_Option_Display_Add.CheckStateChanged, AddressOf Me.Ts_OptionDisplay_CheckedChanged
                AddHandler Me.Btn_ReadFilteredData.Click, AddressOf Me.Btn_ReadFilteredData_Click
                AddHandler Me.Btn_Refresh.Click, AddressOf Me.Btn_Refresh_Click
                AddHandler Me.Get_Cmb_DD1BP.SelectedIndexChanged, AddressOf Me.Get_Cmb_DD1BP_Selection
                AddHandler Me.Cmb_DD1Group.SelectedIndexChanged, AddressOf Me.Cmb_DD1Group_Selection
                AddHandler Me.Get_Cmb_DD1DateReference.SelectedIndexChanged, AddressOf Me.Get_Cmb_DD1DateReference_Selection
                AddHandler Me.Chk_BudgetYearly.CheckStateChanged, AddressOf Me.Chk_BudgetYearly_Change
                AddHandler Me.Chk_BudgetValue.CheckStateChanged, AddressOf Me.Chk_BudgetValue_Change
                AddHandler Me.Chk_BudgetMonthly.CheckStateChanged, AddressOf Me.Chk_BudgetMonthly_Change
                AddHandler Me.ToolStripButton4.Click, AddressOf Me.Ts_OptionDisplay_Click
                AddHandler Me.Ts_Button_Open.Click, AddressOf Me.Ts_Button_Open_Click
                AddHandler Me.Ts_Button_Del.Click, AddressOf Me.Ts_Button_Del_Click
                AddHandler Me.Ts_Button_Rc.Click, AddressOf Me.Ts_Button_Rc_Click
                AddHandler Me.Ts_Button_Close.Click, AddressOf Me.Ts_Button_Close_Click
                AddHandler Me.Get_Cmb_DD2DateMin.SelectedIndexChanged, AddressOf Me.Get_Cmb_DD2DateMin_SelectedIndexChanged
                AddHandler Me.Get_Cmb_DD2DateMax.SelectedIndexChanged, AddressOf Me.Get_Cmb_DD2DateMax_SelectedIndexChanged
                AddHandler Me.Get_Dtp_DD1DateFrom.KeyPress, AddressOf Me.Get_Dtp_DD1DateFrom_KeyPress
                AddHandler Me.Get_Dtp_DD1DateTo.KeyPress, AddressOf Me.Get_Dtp_DD1DateTo_KeyPress
                AddHandler Me.Get_Dtp_DD1DateFrom.Validated, AddressOf Me.Get_Dtp_DD1DateFrom_Validated
                AddHandler Me.Get_Dtp_DD1DateTo.Validated, AddressOf Me.Get_Dtp_DD1DateTo_Validated
                AddHandler Me.Get_Dtp_DD1DateFrom.ValueChanged, AddressOf Me.Get_Dtp_DD1DateFrom_ValueChanged
                AddHandler Me.Get_Dtp_DD1DateTo.ValueChanged, AddressOf Me.Get_Dtp_DD1DateTo_ValueChanged
                AddHandler Me.Get_Dtp_DD1DateFrom.DropDown, AddressOf Me.Get_Dtp_DD1DateFrom_DropDown
                AddHandler Me.Get_Dtp_DD1DateTo.DropDown, AddressOf Me.Get_Dtp_DD1DateTo_DropDown
                AddHandler Me.Get_Dtp_DD1DateFrom.CloseUp, AddressOf Me.Get_Dtp_DD1DateFrom_CloseUp
                AddHandler Me.Get_Dtp_DD1DateTo.CloseUp, AddressOf Me.Get_Dtp_DD1DateTo_CloseUp
                AddHandler Me.Get_Cmb_DD2Frequence.SelectedIndexChanged, AddressOf Me.Get_Cmb_DD2Frequence_Selection
                AddHandler Me.Get_Cmb_DD2NbreYear.SelectedIndexChanged, AddressOf Me.Get_Cmb_DDNbYear_Selection
                AddHandler Me.Btn_DD3Zed_Copy.Click, AddressOf Me.Btn_DD3Zed_Copy_Click
                AddHandler Me.Btn_DD3BtnSave.Click, AddressOf Me.Btn_DD3BtnSave_Click
                AddHandler Me.Btn_DD3Zed.Click, AddressOf Me.Btn_DD3BtnZed_Click
                AddHandler Me.Btn_DD3ExportData.DropDownOpening, AddressOf Me.Btn_DD3ExportData_Click
                AddHandler Me.Btn_DD3Open.Click, AddressOf Me.Btn_DD3Open_Click
                AddHandler Me.Btn_DD3Del.Click, AddressOf Me.Btn_DD3Del_Click
                AddHandler Me.Btn_DD3RC.Click, AddressOf Me.Btn_DD3RC_Click
                AddHandler Me.Btn_DD3Close.Click, AddressOf Me.Btn_DD3Close_Click
                AddHandler Me.Get_Chk_DD1Budgeted.CheckedChanged, AddressOf Me.Get_Chk_DD1BudgetedChanged
                AddHandler Me.Get_Chk_DD1Year.CheckedChanged, AddressOf Me.Get_Chk_DD1YearChanged
                AddHandler Me.Get_Chk_DD1Forecast.CheckedChanged, AddressOf Me.Get_Chk_DD1ForecastChanged
                AddHandler Me.Get_Chk_DD1AccountingTotal.CheckedChanged, AddressOf Me.Get_Chk_DD1AccountingTotalChanged
                AddHandler Me.Get_Chk_DD1Cumul.CheckedChanged, AddressOf Me.Get_Chk_DD1CumulChanged
                AddHandler Me.Get_Chk_DD1PlanningBalance.CheckedChanged, AddressOf Me.Get_Chk_DD1PlanningBalanceChanged
                AddHandler Me.Get_Chk_DD1BalanceVariation.CheckedChanged, AddressOf Me.Get_Chk_DD1BalanceVariationChanged
                ' These five subscriptions are the only ones on the graph control; they cover its
                ' context menu, point values, resizing and mouse input.
                AddHandler Me.Zed_DD2ZedGraph.ContextMenuBuilder, AddressOf Me.Zed_DD2ZedGraph_ContextMenuBuilder
                AddHandler Me.Zed_DD2ZedGraph.PointValueEvent, AddressOf Me.Zed_DD2ZedGraph_PointValueEvent
                AddHandler Me.Zed_DD2ZedGraph.Resize, AddressOf Me.Zed_DD2ZedGraph_Resize
                AddHandler Me.Zed_DD2ZedGraph.MouseMove, AddressOf Me.Zed_DD2ZedGraph_MouseMove
                AddHandler Me.Zed_DD2ZedGraph.MouseDownEvent, AddressOf Me.Zed_DD2ZedGraph_MouseDownEvent
                AddHandler Me.Get_Cmb_DD3DateMin.SelectedIndexChanged, AddressOf Me.Get_Cmb_DD3DateMin_SelectedIndexChanged
                AddHandler Me.Get_Cmb_DD3DateMax.SelectedIndexChanged, AddressOf Me.Get_Cmb_DD3DateMax_SelectedIndexChanged
                AddHandler Me.Get_Dtp_DD3DateFrom.KeyPress, AddressOf Me.Get_Dtp_DD3DateFrom_KeyPress
                AddHandler Me.Get_Dtp_DD3DateTo.KeyPress, AddressOf Me.Get_Dtp_DD3DateTo_KeyPress
                AddHandler Me.Get_Dtp_DD3DateFrom.Validated, AddressOf Me.Get_Dtp_DD3DateFrom_Validated
                AddHandler Me.Get_Dtp_DD3DateTo.Validated, AddressOf Me.Get_Dtp_DD3DateTo_Validated
                AddHandler Me.Get_Dtp_DD3DateFrom.ValueChanged, AddressOf Me.Get_Dtp_DD3DateFrom_ValueChanged
                AddHandler Me.Get_Dtp_DD3DateTo.ValueChanged, AddressOf Me.Get_Dtp_DD3DateTo_ValueChanged
                AddHandler Me.Get_Dtp_DD3DateFrom.DropDown, AddressOf Me.Get_Dtp_DD3DateFrom_Dropdown
                AddHandler Me.Get_Dtp_DD3DateTo.DropDown, AddressOf Me.Get_Dtp_DD3DateTo_Dropdown
                AddHandler Me.Get_Dtp_DD3DateFrom.CloseUp, AddressOf Me.Get_Dtp_DD3DateFrom_CloseUp
                AddHandler Me.Get_Dtp_DD3DateTo.CloseUp, AddressOf Me.Get_Dtp_DD3DateTo_CloseUp
                AddHandler Me.Get_Chk_DD1AccountingTotal.KeyDown, AddressOf Me.Get_Chk_DD1AccountingTotal_KeyDown
                AddHandler Me.Get_Chk_DD1Cumul.KeyDown, AddressOf Me.Get_Chk_DD1Cumul_KeyDown
                AddHandler Me.Get_Cmb_Step3BudgetPeriod.KeyDown, AddressOf Me.Get_Cmb_Step3BudgetPeriod_KeyDown
                AddHandler Me.Get_Cmb_Step3BudgetPeriod.KeyPress, AddressOf Me.Get_Cmb_Step3BudgetPeriod_KeyPress
                AddHandler Me.Get_Cmb_Step3BudgetPeriod.SelectedIndexChanged, AddressOf Me.Get_Cmb_Step3BudgetPeriod_SelectedIndexChanged
                AddHandler Me.Get_Cmb_Step3BudgetPeriod.Validated, AddressOf Me.Get_Cmb_Step3BudgetPeriod_Validated
                AddHandler Me.Dgv_Dd4Export.LostFocus, AddressOf Me.Dgv_Dd4Export_Scroll
                AddHandler Me.Dgv_Dd4Export.ColumnWidthChanged, AddressOf Me.Dgv_Dd4Export_ColumnWidthChanged
            End If
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & System.Environment.NewLine & ex.StackTrace, MsgBoxTitle, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.None)
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Applies localized texts to the given form and restores its selections from XmlDocReference.
    ''' It works on the passed instance through With, while some helpers are handed that instance's
    ''' controls. It returns True after the last label is set, or False if any step throws, with the
    ''' exception swallowed and no message shown.
    ''' </summary>
    Public Function Translate_F_BR(ByVal oF_BR As F_BR) As Boolean
        Dim iStep3OffsetDM1 As Integer
        Dim iStep3OffsetDM2 As Integer
        Dim iStep3OffsetDM3 As Integer
        Dim iStep3OffsetDM4 As Integer

        Try
            With oF_BR
                .Btn_DD3Zed.Text = oRM.GetString("dRefresh")
                .Ts_Option_Display_Add.Text = oRM.GetString("dTotalCum")
                .Chk_BudgetMonthly.Text = oRM.GetString("dBloodPressureMonthly")
                .Chk_BudgetYearly.Text = oRM.GetString("dBloodPressureYearly")
                .Chk_BudgetValue.Text = oRM.GetString("dBloodPressureValue")
                .Lbl_BudgetPeriod.Text = oRM.GetString("dBudgetPeriod")
                .Btn_Refresh.Text = oRM.GetString("")
                .Btn_ReadFilteredData.Text = oRM.GetString("iNext1")
                .ToolStripButton4.ToolTipText = oRM.GetString("")
                .lblDD1FiltrePeriode.Text = oRM.GetString("dFilter")
                .Gbx_Params3.Text = oRM.GetString("dSpe2")
                .Lbl_Params3.Text = oRM.GetString("")

                ' Each combo helper receives its saved index read by key from the XML reference,
                ' together with the current value of bGlobalInProgress.
                Get_BudgetPeriodCombo(.Get_Cmb_DD1BP.ComboBox, GetXml_KeyInteger(XmlDocReference, "ComboBox7", MsgBoxTitle), bGlobalInProgress)
                Get_DateReferenceCombo(.Get_Cmb_DD1DateReference.ComboBox, GetXml_KeyInteger(XmlDocReference, "CmbDDDateReference", MsgBoxTitle), bGlobalInProgress)
                Get_BudgetGroupingByCombo(.Cmb_DD1Group.ComboBox, GetXml_KeyInteger(XmlDocReference, "DGroup", MsgBoxTitle), bGlobalInProgress)

                ' The flag is raised only around this assignment. Setting SelectedIndex fires
                ' SelectedIndexChanged synchronously, so any handler that reads bGlobalInProgress
                ' sees True while the saved year count is applied.
                bGlobalInProgress = True

                ' The saved index decides which item DDxFormatTable later converts with CInt to
                ' get the number of back years.
                .Get_Cmb_DD2NbreYear.SelectedIndex = GetXml_KeyInteger(XmlDocReference, "CmbDDTimeFreq", MsgBoxTitle)

                bGlobalInProgress = False
                .Btn_DD3Zed.Text = oRM.GetString("dRefresh")
                .Lbl_WaitLoadXmlTable.Text = oRM.GetString("dWaitingcalculationoftheFilteredData")
                .Btn_DD3Zed_Copy.Text = oRM.GetString("dCopy")
                .Btn_DD3BtnSave.Text = oRM.GetString("dSave")
                .Btn_DD3ExportData.Text = oRM.GetString("dExportForm")
                .Btn_DD3Open.Text = oRM.GetString("dOpen")
                .Btn_DD3Del.Text = oRM.GetString("dDel")
                .Btn_DD3RC.Text = oRM.GetString("iNext1")
                .Btn_DD3Close.Text = oRM.GetString("")
                .Btn_DD3Option.ToolTipText = oRM.GetString("")
                .Ts_Button_Open.Text = oRM.GetString("dOpen")
                .Ts_Button_Del.Text = oRM.GetString("dDel")
                .Ts_Button_Rc.Text = oRM.GetString("iNext1")
                .Ts_Button_Close.Text = oRM.GetString("")

                ' The header formatting needs both a created handle and at least one hosted
                ' control. Without them the grid is skipped and only the plain texts are applied.
                If .IsHandleCreated AndAlso .SplitContainer3.Panel2.Controls.Count > 0 Then
                    Dim o_Dgv_Dd1Table As AdvancedDataGridView.TreeGridView
                    ' The first child of Panel2 is taken as the tree grid by an implicit
                    ' conversion; a child of another type would throw and make the function return
                    ' False.
                    o_Dgv_Dd1Table = .SplitContainer3.Panel2.Controls.Item(0)
                    DDxFormatTable(oF_BR, o_Dgv_Dd1Table)
                    ' Plugin tables are refreshed in Multi mode right after the headers are
                    ' relabelled, so they pick up the new header texts.
                    Update_PluginTables(MsgBoxTitle, False, MultiOrSingleMode.Multi)
                End If

                .Lbl_DD2DateMin.Text = oRM.GetString("dDateMinMax")
                .Lbl_DD2DateMax.Text = oRM.GetString("dDateMinMax")
                .Lbl_DD2Frequence.Text = oRM.GetString("")

                'Compute DateMin / DateMax
                iStep3OffsetDM1 = GetXml_KeyInteger(XmlDocReference, "DDateMax", MsgBoxTitle)
                ' DM1, read from the "DDateMax" key, drives both the minimum combo and the From
                ' picker. DM2, read from "DDateMaxDTP", drives both the maximum combo and the To
                ' picker, so the combos and pickers start from the same offsets.
                iStep3OffsetDM2 = GetXml_KeyInteger(XmlDocReference, "DDateMaxDTP", MsgBoxTitle)

                Get_DateMinCombo(.Get_Cmb_DD2DateMin, "CmbDD2DateMin", iStep3OffsetDM1, bGlobalInProgress)
                Get_DateMaxCombo(.Get_Cmb_DD2DateMax, "CmbDD2DateMax", iStep3OffsetDM2, bGlobalInProgress)
                ' The trailing True and the flag are passed on unchanged. How the offsets become
                ' dates is decided inside Get_DateMaxDTP.
                Get_DateMaxDTP(.Get_Dtp_DD1DateFrom, iStep3OffsetDM1, .Get_Dtp_DD1DateTo, iStep3OffsetDM2, bGlobalInProgress, True)
                ' Snaps the From date to the first day of its month while keeping the year and
                ' month, so a picker showing day 17 ends up on day 1 of that same month.
                .Get_Dtp_DD1DateFrom.Value = New Date(.Get_Dtp_DD1DateFrom.Value.Year, .Get_Dtp_DD1DateFrom.Value.Month, 1)

                .Lbl_DD2PeriodFrom.Text = oRM.GetString("dPeriodFrom")
                .Lbl_DD2PeriodTo.Text = oRM.GetString("dPeriodTo")

                .Lbl_DD3DateMin.Text = oRM.GetString("dDateMinMax")
                .Lbl_DD3DateMax.Text = oRM.GetString("dDateMinMax")
                .Lbl_DD3Frequence.Text = oRM.GetString("")

                'Compute DateMin / DateMax
                iStep3OffsetDM3 = GetXml_KeyInteger(XmlDocReference, "", MsgBoxTitle)
                ' The second range repeats the DM1/DM2 pattern for the DD3 controls, with its own
                ' pair of offsets.
                iStep3OffsetDM4 = GetXml_KeyInteger(XmlDocReference, "", MsgBoxTitle)

                Get_DateMinCombo(.Get_Cmb_DD3DateMin, "", iStep3OffsetDM3, bGlobalInProgress)
                Get_DateMaxCombo(.Get_Cmb_DD3DateMax, "", iStep3OffsetDM4, bGlobalInProgress)
                Get_DateMaxDTP(.Get_Dtp_DD3DateFrom, iStep3OffsetDM3, .Get_Dtp_DD3DateTo, iStep3OffsetDM4, bGlobalInProgress, True)
                ' Same first-of-month snap as for the DD1 From picker.
                .Get_Dtp_DD3DateFrom.Value = New Date(.Get_Dtp_DD3DateFrom.Value.Year, .Get_Dtp_DD3DateFrom.Value.Month, 1)

                .Gbx_Params4.Text = oRM.GetString("dSpe2")
                .Get_Chk_DD1Forecast.Text = oRM.GetString("")
                .Get_Chk_DD1Year.Text = oRM.GetString("")
                .Get_Chk_DD1Budgeted.Text = oRM.GetString("")
                .Lbl_DD1Data.Text = oRM.GetString("")
                .Get_Chk_DD1PlanningBalance.Text = oRM.GetString("")
                .Get_Chk_DD1BalanceVariation.Text = oRM.GetString("")
                .Lbl_DD1Balance.Text = oRM.GetString("")
                .Get_Chk_DD1AccountingTotal.Text = oRM.GetString("")
                .Get_Chk_DD1Cumul.Text = oRM.GetString("")

                ' The row template height is set before any rows are added, so rows created by the
                ' next line get a height of 20.
                .Dgv_Dd4Export.RowTemplate.Height = 20

                ' Rows are only added when the grid is empty. Repeated calls therefore relabel the
                ' same four rows instead of appending new ones, and row indexes 0 to 3 always
                ' exist after a first successful call.
                If .Dgv_Dd4Export.Rows.Count = 0 Then .Dgv_Dd4Export.Rows.Add(4)
                With .Dgv_Dd4Export
                    ' Row 0 holds the three column captions. Rows 1 to 3 only fill their first
                    ' cell with an export choice.
                    .Rows(0).Cells(0).Value = oRM.GetString("dExportForm")
                    .Rows(0).Cells(1).Value = oRM.GetString("dColumnWidthWideNarrow")
                    .Rows(0).Cells(2).Value = oRM.GetString("dBudgetgrouping")

                    .Rows(1).Cells(0).Value = oRM.GetString("dBTNIcon_dPrintPreview")
                    .Rows(2).Cells(0).Value = oRM.GetString("dDocxSpire")
                    .Rows(3).Cells(0).Value = oRM.GetString("dXlsxSpire")
                End With

                ' The same three captions used in row 0 are also set as the column headers.
                .Column4.HeaderText = oRM.GetString("dExportForm")
                .Column5.HeaderText = oRM.GetString("dColumnWidthWideNarrow")
                .Column6.HeaderText = oRM.GetString("dBudgetgrouping")

                Return True
            End With
        Catch ex As Exception
            Return False
        Finally
        End Try
    End Function
#End Region

    ''' <summary>
    ''' Sets the header texts and tooltips of the tree grid's columns for the selected grouping and
    ''' budget period. Columns are looked up by index or by name constants, and the year count comes
    ''' from the DD2 year combo. It returns True when done, or False on any exception, for example a
    ''' missing column name or a combo with no selection.
    ''' </summary>
    Private Function DDxFormatTable(ByVal e As F_BR, ByVal oDgv_DD1Table As AdvancedDataGridView.TreeGridView) As Boolean
        Dim iy As Integer
        Dim iYB As Integer
        Dim il As Integer
        Try
            'Entête title colonne
            If iYear = 0 Then
                iy = Date.Today.Year
            Else
                iy = iYear
            End If
            ' The first column is titled with the text of the selected grouping item.
            oDgv_DD1Table.Columns.Item(0).HeaderText = e.Cmb_DD1Group.SelectedItem.ToString
            ' Index 0 of the budget period combo gets year-specific headers. Any other index gets
            ' only the generic year caption, without a number, and its variation tooltip is built
            ' the same way.
            If Get_Cmb_DD1BP.SelectedIndex = 0 Then
                oDgv_DD1Table.Columns.Item(cColGroupByTotalBP).HeaderText = oRM.GetString("dYearn") & SpaceEx(1) & iy
                ' The total column is described as budgeted for the current or a later year, and
                ' as reality from the books for earlier years.
                If iy >= Date.Today.Year Then
                    oDgv_DD1Table.Columns.Item(cColGroupByTotalBP).ToolTipText = oDgv_DD1Table.Columns.Item(cColGroupByTotalBP).HeaderText & SpaceEx(1) & oRM.GetString("dDataBudgeted")
                Else
                    oDgv_DD1Table.Columns.Item(cColGroupByTotalBP).ToolTipText = oDgv_DD1Table.Columns.Item(cColGroupByTotalBP).HeaderText & SpaceEx(1) & oRM.GetString("dRealityFromBook")
                End If
                ' The localized variations text is a format string whose placeholder receives the
                ' year caption with its number.
                oDgv_DD1Table.Columns.Item(cColGroupByTotalEcart).ToolTipText = String.Format(oRM.GetString("dVariationsText"), oRM.GetString("dYearn") & SpaceEx(1) & iy)
            Else
                oDgv_DD1Table.Columns.Item(cColGroupByTotalBP).HeaderText = oRM.GetString("dYearn")
                oDgv_DD1Table.Columns.Item(cColGroupByTotalEcart).ToolTipText = String.Format(oRM.GetString("dVariationsText"), oRM.GetString("dYearn"))

            End If
            oDgv_DD1Table.Columns.Item(cColGroupByTotalEcart).HeaderText = oRM.GetString("dVariationsTitle")
            oDgv_DD1Table.Columns.Item(cColGroupByTotalEcartP).HeaderText = oRM.GetString("dVariationsPercentTitle")

            ' CInt converts the selected item of the year combo. A missing selection or a
            ' non-numeric item throws and ends the method with False.
            iYB = CInt(e.Get_Cmb_DD2NbreYear.SelectedItem)

            ' Per-year history columns are labelled only for budget period index 0 with at least
            ' one back year. Otherwise they keep whatever headers they had.
            If Get_Cmb_DD1BP.SelectedIndex = 0 AndAlso iYB > 0 Then
                ' The two fixed comparison columns both refer to the year before iy, and their
                ' tooltips add the reference year through the dBackFromTheYear format.
                oDgv_DD1Table.Columns.Item(cColGroupByYearsBack).HeaderText = oRM.GetString("dMinusOneYear") & SpaceEx(1) & " / " & SpaceEx(1) & iy - 1
                oDgv_DD1Table.Columns.Item(cColGroupByYearsBack).ToolTipText = oRM.GetString("dMinusOneYear") & SpaceEx(1) & " / " & SpaceEx(1) & iy - 1 & SpaceEx(1) & String.Format(oRM.GetString("dBackFromTheYear"), iy)
                oDgv_DD1Table.Columns.Item(cColGroupByEcartYearsBack).HeaderText = oRM.GetString("dMinusYear") & SpaceEx(1) & " / " & SpaceEx(1) & iy - 1
                oDgv_DD1Table.Columns.Item(cColGroupByEcartYearsBack).ToolTipText = oRM.GetString("dMinusYear") & SpaceEx(1) & " / " & SpaceEx(1) & iy - 1 & SpaceEx(1) & String.Format(oRM.GetString("dBackFromTheYear"), iy)

                ' Columns are found by name, built by string-concatenating a prefix constant and a
                ' number. Year columns use the suffix 5 + 2*il + 1, and back columns use 6 + 2*il
                ' + 1. With iYB = 3, the year columns get suffixes 6, 8 and 10 with years iy-1,
                ' iy-2 and iy-3, and the back columns get suffixes 7 and 9 labelled iy-2 and iy-3.
                For il = 0 To iYB - 1
                    oDgv_DD1Table.Columns.Item(cColGroupNewYear & (5 + ((il * 2) + 1))).HeaderText = oRM.GetString("dYearn") & SpaceEx(1) & iy - il - 1
                    ' The budgeted tooltip needs both the column's year at or after the current
                    ' year and group index 0. Every other case says book reality.
                    If iy - il - 1 >= Date.Today.Year AndAlso Cmb_DD1Group.SelectedIndex = 0 Then
                        oDgv_DD1Table.Columns.Item(cColGroupNewYear & (5 + ((il * 2) + 1))).ToolTipText = oDgv_DD1Table.Columns.Item(cColGroupNewYear & (5 + ((il * 2) + 1))).HeaderText & SpaceEx(1) & oRM.GetString("dDataBudgeted")
                    Else
                        oDgv_DD1Table.Columns.Item(cColGroupNewYear & (5 + ((il * 2) + 1))).ToolTipText = oDgv_DD1Table.Columns.Item(cColGroupNewYear & (5 + ((il * 2) + 1))).HeaderText & SpaceEx(1) & oRM.GetString("dRealityFromBook")
                    End If
                    ' The last iteration adds no back column, so iYB year columns are paired with
                    ' iYB - 1 back columns.
                    If il <> iYB - 1 Then oDgv_DD1Table.Columns.Item(cColGroupBack & (6 + ((il * 2) + 1))).HeaderText = oRM.GetString("dMinusYear") & SpaceEx(1) & " / " & SpaceEx(1) & iy - il - 2
                Next
            End If

            Return True
        Catch ex As Exception
            Return False
        Finally
        End Try
    End Function

End Class
