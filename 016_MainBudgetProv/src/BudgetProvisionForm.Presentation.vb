' Translates and styles the budget provision form. Texts come from the resource manager oRM, and
' icons, colors and fonts are applied to the toolbar, menus, synthesis grid, ZedGraph chart and
' the tree grid held in MainPanel. Translate_F_BP and Presentation_F_BP run the tree-grid and
' chart steps only once the form handle exists, so they can be called before the form is shown and
' again afterwards. ApplyGridHeaders and StyleGraphPane are helpers for those two steps.
' LoadBudgetProvCombo takes a value from a plugin, fills the budget combo, keeps its selection in
' BPSetting.iBP and then reloads the budget data.
Imports System.Linq
Imports System.IO
Imports System.Windows.Forms
Imports System.Drawing
Imports GesFineBdd

Partial Public Class BudgetProvisionForm
    Inherits System.Windows.Forms.Form

#Region "Aspect General"

    ''' <summary>
    ''' sub translate all controls
    ''' </summary>
    ''' <param name="oF_BP"></param>
    ''' <returns></returns>
    Public Function Translate_F_BP(ByVal oF_BP As BudgetProvisionForm) As Boolean
        ' Any exception stops the remaining assignments, so controls before the failing line keep
        ' their new text and the rest keep their old text, and the function returns False.
        Try
            With oF_BP
                .Btn_BP_Grid.Text = BddMod.oRM.GetString("tBP")
                .Btn_BP_Graph.Text = BddMod.oRM.GetString("tBPSynthesis")
                .CB_BP_Budget.ToolTipText = BddMod.oRM.GetString("ToolTipBPCombo")
                .Btn_BP_Add.Text = BddMod.oRM.GetString("tMore")
                .Btn_BP_Modify.Text = BddMod.oRM.GetString("tLess")
                .Btn_BP_Editor.Text = BddMod.oRM.GetString("tInsert")
                .Btn_BP_Generate.Text = BddMod.oRM.GetString("tAdd")
                .Btn_BP_Expand.Text = BddMod.oRM.GetString("tCopy")
                .Btn_BP_Collapse.Text = BddMod.oRM.GetString("tDelete")
                .Btn_BP_Refresh.ToolTipText = BddMod.oRM.GetString("ToolTipAddInsert")
                .L_BP_Filter.Text = BddMod.oRM.GetString("tLoad")
                .L_BP_GroupingBy.Text = BddMod.oRM.GetString("tComment")
                .L_BP_DateReference.Text = BddMod.oRM.GetString("tRowFormat")
                ' Both combos are refilled so their items follow the current language. This must
                ' happen before ApplyGridHeaders, because the header of tree column 0 reads the
                ' grouping combo's SelectedItem. The selected key comes from the XML reference
                ' document under section "MainBudget".
                Get_BudgetGroupingByCombo(.CB_BP_GroupingBy.ComboBox, _
                                                    GetXml_KeyInteger(BddMod.XmlDocReference, "GlobalMaxRowToAddInsert", "MainBudget"), _
                                                    BRVariable.bGlobalInProgress)
                Get_DateReferenceCombo(.CB_BP_DateReference.ComboBox, _
                                                    GetXml_KeyInteger(BddMod.XmlDocReference, "DateReferenceKey", "MainBudget"), _
                                                    BRVariable.bGlobalInProgress)
                .Btn_BP_Column.Text = BddMod.oRM.GetString("tPrint")
                .M_BP_ColumnDisplay.Text = BddMod.oRM.GetString("tChart")
                .M_BP_ColumnReset.Text = BddMod.oRM.GetString("tView1Line")
                .Btn_BP_Calc.Text = BddMod.oRM.GetString("tFilter")
                .Btn_BP_Print.Text = BddMod.oRM.GetString("tGraph")
                .M_BP_PrintProfile.Text = BddMod.oRM.GetString("tFreeze")
                .M_BP_PageSetup.Text = BddMod.oRM.GetString("tSelectGraph")
                .M_BP_PrintPreview.Text = BddMod.oRM.GetString("tExpand")
                .M_BP_Print.Text = BddMod.oRM.GetString("tCollapse")
                .TB_BP_PrintTitle.ToolTipText = BddMod.oRM.GetString("tOptionGraphFloat")
                ' translated header column here during form load
                If .IsHandleCreated = True AndAlso .MainPanel.Controls.Count > 0 Then
                    ' This is an implicit cast from Control. If the first child is not a
                    ' TreeGridView, it throws and the catch returns False.
                    Dim oTGV As AdvancedDataGridView.TreeGridView = .MainPanel.Controls.Item(0)
                    ApplyGridHeaders(oF_BP, oTGV)
                    ' refresh column header in plugins
                    Update_PluginTables("MainBudget", False, BddMod.MultiOrSingleMode.Multi)
                End If
                .M_BP_Collapse.Text = BddMod.oRM.GetString("tDelete")
                .M_BP_Expand.Text = BddMod.oRM.GetString("tCopy")
                .M_BP_Add.Text = BddMod.oRM.GetString("tMore")
                .M_BP_Modify.Text = BddMod.oRM.GetString("tLess")
                .M_BP_Editor.Text = BddMod.oRM.GetString("tInsert")
                .M_BP_Generate.Text = BddMod.oRM.GetString("tAdd")
                .M_BP_Delete.Text = BddMod.oRM.GetString("tClose")
                .OptionsGroupBox.Text = BddMod.oRM.GetString("tComment")
                .RB_BP_ByQuarter.Text = BddMod.oRM.GetString("tGraph")
                .RB_BP_ByMonth.Text = BddMod.oRM.GetString("tChart")
                .CB_BP_DisplayDelta.Text = BddMod.oRM.GetString("tSetting")
                .CB_BP_DisplayDeltaCumul.Text = BddMod.oRM.GetString("tBar")
                ' translate header 
                .DataGrid.RowTemplate.Height = 20
                ' Rows(4) adds four rows only when the grid is empty. Calling the function again
                ' reuses them instead of appending more, and the indexed writes below rely on rows
                ' 0 to 3 existing.
                If .DataGrid.Rows.Count = 0 Then .DataGrid.Rows.Add(4)
                With .DataGrid
                    ' Row 0 carries one title per cell across cells 0 to 3, while rows 1 to 3
                    ' receive a label in cell 0 only. Their other cells are left untouched here.
                    .Rows(0).Cells(0).Value = BddMod.oRM.GetString("tDebit")
                    .Rows(0).Cells(1).Value = BddMod.oRM.GetString("tCredit")
                    .Rows(0).Cells(2).Value = BddMod.oRM.GetString("tBalance")
                    .Rows(0).Cells(3).Value = BddMod.oRM.GetString("tPerf")
                    .Rows(1).Cells(0).Value = BddMod.oRM.GetString("tPlanCurrent")
                    .Rows(2).Cells(0).Value = BddMod.oRM.GetString("TransacCurrent")
                    .Rows(3).Cells(0).Value = BddMod.oRM.GetString("tFinalCurrent")
                End With
                ' header text of the synthesis columns
                .DGV_BP_Name.HeaderText = BddMod.oRM.GetString("tDebit")
                .DGV_BP_Forecast.HeaderText = BddMod.oRM.GetString("tCredit")
                .DGV_BP_Real.HeaderText = BddMod.oRM.GetString("tBalance")
                .DGV_BP_Delta.HeaderText = BddMod.oRM.GetString("tPerf")
            End With
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
    ''' <summary>
    ''' sub translate the header of the tree grid columns
    ''' </summary>
    ''' <param name="oF_BP"></param>
    ''' <returns></returns>
    Private Function ApplyGridHeaders(ByVal oF_BP As BudgetProvisionForm, ByVal oTGV As AdvancedDataGridView.TreeGridView) As Boolean
        ' Columns are looked up by name, so a missing name gives Nothing and the next property
        ' access throws, which makes the function return False and leaves later headers unchanged.
        Try
            ' translate detail in column 0 with the grouping combobox
            With oTGV
                ' The header of column 0 follows the grouping chosen in CB_BP_GroupingBy.
                .Columns(0).HeaderText = oF_BP.CB_BP_GroupingBy.SelectedItem.ToString
                .Columns("BField0").HeaderText = BddMod.oRM.GetString("tProposal")
                .Columns("BDateReference").HeaderText = BddMod.oRM.GetString("tDate")
                ' The tooltip is built by inserting the "tProposal" text into the localized
                ' "FormatDateYYYYMM" format string.
                .Columns("BDateReference").ToolTipText = String.Format(BddMod.oRM.GetString("FormatDateYYYYMM"), BddMod.oRM.GetString("tProposal"))
                .Columns("Debit").HeaderText = BddMod.oRM.GetString("tCredit")
                .Columns("Credit").HeaderText = BddMod.oRM.GetString("tBalance")
                .Columns("BSignValue").HeaderText = BddMod.oRM.GetString("tDate")
                .Columns("BSignValue").ToolTipText = String.Format(BddMod.oRM.GetString("FormatDateYYYYMM"), BddMod.oRM.GetString("tBalance"))
                .Columns("Balance").HeaderText = BddMod.oRM.GetString("tPerf")
                .Columns("BField3").HeaderText = BddMod.oRM.GetString("tBudget")
                ' The tooltip is joined as the "tPerf" text, SpaceEx(1), a percent sign,
                ' SpaceEx(1) and the "tBudget" text.
                .Columns("BField3").ToolTipText = BddMod.oRM.GetString("tPerf") & BddMod.SpaceEx(1) & "%" & BddMod.SpaceEx(1) & BddMod.oRM.GetString("tBudget")
                .Columns("Comment").HeaderText = BddMod.oRM.GetString("tComment")
                .Columns("BIdentReferenceBI").HeaderText = BddMod.oRM.GetString("BIIDReference")
            End With
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' sub and function to presentation all control
    ''' </summary>
    ''' <param name="oF_BP"></param>
    ''' <returns></returns>
    Public Function Presentation_F_BP(ByVal oF_BP As BudgetProvisionForm) As Boolean
        ' Set_ScalePanel is applied to the whole control tree before individual controls receive
        ' their icons and colors.
        Try
            With oF_BP
                .Font = BddMod.oFontMain
                Set_ScalePanel(oF_BP, .Controls, Nothing)
                .Btn_BP_Calc.Image = BddMod.oIcon.ImageList_generic.Images("IconSearch")
                .Btn_BP_Column.Image = BddMod.oIcon.ImageList_generic.Images("IconPrint")
                .Btn_BP_Column.DropDownDirection = System.Windows.Forms.ToolStripDropDownDirection.BelowLeft
                .Btn_BP_Grid.Image = BddMod.oIcon.ImageList_generic.Images("IconBudgetProv")
                .Btn_BP_Graph.Image = BddMod.oIcon.ImageList_generic.Images("IconChart")
                .Btn_BP_Add.Image = BddMod.oIcon.ImageList_generic.Images("IconMore")
                .Btn_BP_Modify.Image = BddMod.oIcon.ImageList_generic.Images("IconLess")
                .Btn_BP_Editor.Image = BddMod.oIcon.ImageList_generic.Images("IconInsert")
                .Btn_BP_Generate.Image = BddMod.oIcon.ImageList_generic.Images("IconAdd")
                .Btn_BP_Expand.Image = BddMod.oIcon.ImageList_generic.Images("IconCopy")
                .Btn_BP_Collapse.Image = BddMod.oIcon.ImageList_generic.Images("IconDelete")
                .Btn_BP_Refresh.Image = BddMod.oIcon.ImageList_generic.Images("IconApostrophe")
                ' A new Font is built from the main font's name and size, with Bold added to its
                ' existing style through Set_FontStyleAddOnly. L_BP_Filter below is built the same
                ' way.
                .L_BP_CurrencyAlert.Font = New Font(BddMod.oFontMain.Name, BddMod.oFontMain.Size, Set_FontStyleAddOnly(BddMod.oFontMain.Style, FontStyle.Bold))
                .L_BP_CurrencyAlert.ForeColor = GesFineColor.ColorTextAlert
                .M_BP_Collapse.Image = BddMod.oIcon.ImageList_generic.Images("IconDelete")
                .M_BP_Expand.Image = BddMod.oIcon.ImageList_generic.Images("IconCopy")
                .M_BP_Add.Image = BddMod.oIcon.ImageList_generic.Images("IconMore")
                .M_BP_Modify.Image = BddMod.oIcon.ImageList_generic.Images("IconLess")
                .M_BP_Editor.Image = BddMod.oIcon.ImageList_generic.Images("IconInsert")
                .M_BP_Generate.Image = BddMod.oIcon.ImageList_generic.Images("IconAdd")
                .M_BP_Delete.Image = BddMod.oIcon.ImageList_generic.Images("IconCancel")
                .L_BP_GroupingBy.ForeColor = GesFineColor.ColorTextControl
                .L_BP_DateReference.ForeColor = GesFineColor.ColorTextControl
                .Btn_BP_Print.Image = BddMod.oIcon.ImageList_graphmenu.Images("IconGraph")
                .M_BP_PrintProfile.Image = BddMod.oIcon.ImageList_generic.Images("IconLock")
                .M_BP_PageSetup.Image = BddMod.oIcon.ImageList_graphmenu.Images("IconLegend")
                .M_BP_PrintPreview.Image = BddMod.oIcon.ImageList_graphmenu.Images("IconExpand")
                .M_BP_Print.Image = BddMod.oIcon.ImageList_graphmenu.Images("IconGraph")
                .TB_BP_PrintTitle.ForeColor = GesFineColor.ColorTextSelect
                .Btn_BP_Print.DropDownDirection = System.Windows.Forms.ToolStripDropDownDirection.BelowLeft
                .OuterSplitContainer.Panel2.BackColor = GesFineColor.ColorGraphBackChart
                .InnerSplitContainer.ForeColor = GesFineColor.ColorTextControl
                .OptionsGroupBox.ForeColor = GesFineColor.ColorTextControl
                .L_BP_Filter.Font = New Font(BddMod.oFontMain.Name, BddMod.oFontMain.Size, Set_FontStyleAddOnly(BddMod.oFontMain.Style, FontStyle.Bold))
                .L_BP_Filter.ForeColor = GesFineColor.ColorTextTitle
                .L_BP_Filter.BackColor = GesFineColor.ColorBackFlash
                .ChartControl.MasterPane.Border.Color = GesFineColor.ColorGraphBack
                ' The shared synthesis-grid presentation runs first, and the loops below then
                ' override colors and heights for this form.
                Presentation_DGVSynthesis(.DataGrid)
                ' Rows(0) needs at least one row. Translate_F_BP adds the four rows when the grid
                ' is empty, so it must run first; otherwise this throws and the catch returns
                ' False.
                For Each oDGVCell As System.Windows.Forms.DataGridViewCell In .DataGrid.Rows(0).Cells
                    oDGVCell.Style.BackColor = SystemColors.Control
                Next
                ' Each row gets the height stored under "IdDataGridRowHeight". The key is read
                ' again for every row, and cell 0 of each row gets the same control background as
                ' the title row, framing the grid.
                For Each oDGVRow As System.Windows.Forms.DataGridViewRow In .DataGrid.Rows
                    oDGVRow.Height = GetXml_KeyInteger(BddMod.XmlDocReference, "IdDataGridRowHeight", String.Empty)
                    oDGVRow.Cells(0).Style.BackColor = SystemColors.Control
                Next
                ' Only the top-left cell is underlined, on top of the main font's existing style.
                .DataGrid.Rows(0).Cells(0).Style.Font = New Font(BddMod.oFontMain.Name, BddMod.oFontMain.Size, Set_FontStyleAddOnly(BddMod.oFontMain.Style, FontStyle.Underline))
                .DataGrid.ScrollBars = ScrollBars.None
                If .IsHandleCreated Then
                    ' The pane is styled only when the master pane holds exactly one pane.
                    ' Invalidate forces a redraw so the new colors show without waiting for
                    ' another paint.
                    If .ChartControl.MasterPane.PaneList.Count = 1 Then
                        StyleGraphPane(.ChartControl.MasterPane(0))
                        .ChartControl.Invalidate()
                    End If
                    If .MainPanel.Controls.Count > 0 Then
                        Dim oTGV As AdvancedDataGridView.TreeGridView = .MainPanel.Controls.Item(0)
                        ' Tree-grid styling is delegated to BddMod.Presentation_TGV_BP, under the
                        ' same handle and first-child conditions as in Translate_F_BP.
                        BddMod.Presentation_TGV_BP(oTGV)
                    End If
                End If
            End With
            Return True
        Catch ex As Exception
            ' Only the failure path clears the shared in-progress flag. A successful run leaves it
            ' as it was.
            BRVariable.bGlobalInProgress = False
            Return False
        End Try
    End Function

    ''' <summary>
    '''     Apply Presentation format to Graph
    ''' </summary>
    Private Sub StyleGraphPane(ByVal oGraphPane As ZedGraph.GraphPane)
        ' Besides styling the pane, this reads the two delta checkboxes of this form instance, so
        ' the result depends on their state at call time.
        Try
            With oGraphPane
                .Fill.Color = GesFineColor.ColorGraphBack
                .Chart.Fill.Type = ZedGraph.FillType.Solid
                .Chart.Fill.Color = GesFineColor.ColorGraphBackChart
                .Chart.Border.Color = GesFineColor.ColorGraphAxis
                ' X axis
                With .XAxis
                    ' The tick label size is the main font's Height minus 2. For example, a Height
                    ' of 15 gives a size of 13.
                    .Scale.FontSpec.Size = BddMod.oFontMain.Height - 2
                    .Scale.FontSpec.FontColor = GesFineColor.ColorGraphText
                    .MajorTic.Color = GesFineColor.ColorGraphAxis
                    .MinorTic.Color = GesFineColor.ColorGraphAxis
                End With
                ' Y Axis
                With .YAxis
                    .Scale.FontSpec.Size = BddMod.oFontMain.Height - 2
                    .Scale.FontSpec.FontColor = GesFineColor.ColorGraphText
                    .Color = GesFineColor.ColorGraphAxis
                    .MajorGrid.Color = GesFineColor.ColorGraphGrid
                    .MajorTic.Color = GesFineColor.ColorGraphAxis
                    .MinorTic.Color = GesFineColor.ColorGraphAxis
                End With
                ' Y2 Axis
                With .Y2Axis
                    ' The secondary Y axis is styled only when at least one delta series is
                    ' requested. Otherwise it keeps whatever style it already had.
                    If Me.CB_BP_DisplayDelta.Checked = True OrElse Me.CB_BP_DisplayDeltaCumul.Checked = True Then
                        .Scale.FontSpec.Size = BddMod.oFontMain.Height - 2
                        .Scale.FontSpec.FontColor = GesFineColor.ColorGraphLineSelect
                        .Color = GesFineColor.ColorGraphAxis
                        .MajorGrid.Color = GesFineColor.ColorGraphGrid
                        .MajorTic.Color = GesFineColor.ColorGraphAxis
                        .MinorTic.Color = GesFineColor.ColorGraphAxis
                    End If
                End With
            End With
            ' color filling bar
            For iCurve As Integer = 0 To oGraphPane.CurveList.Count - 1
                If oGraphPane.CurveList(iCurve).IsBar = True Then
                    Select Case oGraphPane.CurveList(iCurve).Label.Text
                        Case "tDebit"
                            ' The three-color Fill is a gradient. Actual bars use shade 2, then 1,
                            ' then 2, while plan bars use shade 2 three times, which gives a
                            ' uniform fill that sets them apart.
                            CType(oGraphPane.CurveList(iCurve), ZedGraph.BarItem).Bar.Fill = _
                                                                         New ZedGraph.Fill(GesFineColor.ColorGraphBarDebit2, GesFineColor.ColorGraphBarDebit1, GesFineColor.ColorGraphBarDebit2)
                        Case "tDebitPlan"
                            CType(oGraphPane.CurveList(iCurve), ZedGraph.BarItem).Bar.Fill = _
                                                                       New ZedGraph.Fill(GesFineColor.ColorGraphBarDebit2, GesFineColor.ColorGraphBarDebit2, GesFineColor.ColorGraphBarDebit2)
                        Case "tCredit"
                            CType(oGraphPane.CurveList(iCurve), ZedGraph.BarItem).Bar.Fill = _
                                                                       New ZedGraph.Fill(GesFineColor.ColorGraphBarCredit2, GesFineColor.ColorGraphBarCredit1, GesFineColor.ColorGraphBarCredit2)
                        Case "tCreditPlan"
                            CType(oGraphPane.CurveList(iCurve), ZedGraph.BarItem).Bar.Fill = _
                                                                      New ZedGraph.Fill(GesFineColor.ColorGraphBarCredit2, GesFineColor.ColorGraphBarCredit2, GesFineColor.ColorGraphBarCredit2)
                    End Select
                End If
            Next
        Catch ex As Exception
            ' Errors are reported in a dialog with message and stack trace instead of being passed
            ' back, so the caller continues.
            BddMod.oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "MainBudget", System.Windows.Forms.MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    '''  load the budget provision combo and refresh the budget data
    ''' </summary>
    Private Sub LoadBudgetProvCombo()
        Try
            ' The combo is loaded only on a live, created form. This keeps calls made while the
            ' form is being torn down or before creation from touching its controls.
            If Me.Disposing = False _
                       AndAlso Me.IsDisposed = False _
                       AndAlso Me.Created = True Then

                Dim _iBP As Integer
                ' The plugin path is the plugin directory joined with GlobalPluginConst and then
                ' PluginMainConst, and its static "GetVariableI_BP" is called with no arguments.
                ' CInt turns a Nothing result into 0.
                _iBP = CInt(Run_FunctionStaticFromPlugin(IO.Path.Combine(IO.Path.Combine(oPlugin.Info.DirectoryPath, GlobalPluginConst), PluginMainConst), _
                                               PluginMainConst, _
                                               "GetVariableI_BP", _
                                               Nothing))
                ' The current BPSetting.iBP is passed along with the plugin value, PluginBPConst
                ' and the shared in-progress flag.
                Get_BudgetProvCombo(Me.CB_BP_Budget.ComboBox, _
                                    _iBP, _
                                    PluginBPConst, _
                                    BPSetting.iBP, _
                                    BRVariable.bGlobalInProgress)
                ' When the combo ends up with no selection, for example when it is empty,
                ' BPSetting.iBP keeps its previous value.
                If Not Me.CB_BP_Budget.SelectedItem Is Nothing Then
                    BPSetting.iBP = CInt(Me.CB_BP_Budget.ComboBox.SelectedValue)
                End If
                ' Budget data is reloaded in every case, using BPSetting.iBP as it now stands,
                ' whether or not the combo produced a selection.
                LoadBudgetData()
            End If
        Catch ex As Exception
            BddMod.oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "MainBudget", System.Windows.Forms.MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

#End Region

End Class
