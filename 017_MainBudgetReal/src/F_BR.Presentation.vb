' Applies the shared theme (fonts, icons, colors) to the budget/real form, its synthesis grid and
' its ZedGraph panes, and drives the search-parameter toolbar. Init_Display reads decimal settings
' from a plugin, fills the year and third-party combos and sets the fj flag from the accounts'
' common currency. Set_GraphictBRSearchParamIntervalMonth then shows or hides toolbar items from
' fj, the Tbn_open state and the selected period type. Refresh_Display calls the update routine of
' each view toggle that is checked, and Presentation_F_BR restyles whichever view content already
' exists once the window handle has been created.
Imports System.IO
Imports AdvancedDataGridView
Imports ZedGraph
Imports GesFineBdd


Partial Public Class F_BR
    Inherits Form

    ''' <summary>
    ''' Set True by Init_Display when the common-currency check passes and False otherwise;
    ''' Set_GraphictBRSearchParamIntervalMonth copies it into the Visible property of several search
    ''' toolbar items.
    ''' </summary>
    Private fj As Boolean

#Region "Presentation"

    ''' <summary>
    ''' Styles the given form instance rather than Me. Any exception is caught and turned into a
    ''' False result, so the styling steps that ran before the failure stay applied. Callers only
    ''' learn of failure through the return value.
    ''' </summary>
    Public Function Presentation_F_BR(ByVal oF_BR As F_BR) As Boolean
        Try
            ' The main font is set before scaling, so Set_ScalePanel works with the final font.
            oF_BR.Font = BddMod.oFontMain
            'Must be execute before creating handle
            BddMod.Set_ScalePanel(DirectCast(oF_BR, Form), oF_BR.Controls, Nothing)

            'Icon
            oF_BR.TsmiExpandCollapseColumn.Image = BddMod.oIcon.ImageList_generic.Images("Expand")
            ' Every image is looked up by key in a shared image list; the key names are not always
            ' the same as the item names, so change them only together with the image list.
            oF_BR.TsmiTools.Image = BddMod.oIcon.ImageList_generic.Images("Tool")
            oF_BR.TsmiTools.DropDownDirection = ToolStripDropDownDirection.BelowLeft

            oF_BR.Tbn_open.Image = BddMod.oIcon.ImageList_generic.Images("Refresh")
            oF_BR.Tbn_Save.Image = BddMod.oIcon.ImageList_generic.Images("BudgetGraph")
            oF_BR.Tbn_Calc.Image = BddMod.oIcon.ImageList_generic.Images("PieChart")
            oF_BR.Tbn_plot.Image = BddMod.oIcon.ImageList_generic.Images("ChartCat")

            oF_BR.TsmiModBRSearch.Image = BddMod.oIcon.ImageList_generic.Images("Reconcile")
            oF_BR.TsmiModBRExpandCollapse.Image = BddMod.oIcon.ImageList_generic.Images("Expand")
            oF_BR.TsmiModBRPrint.Image = BddMod.oIcon.ImageList_generic.Images("Printer")

            oF_BR.TsbHeaderBudgetOption.Image = BddMod.oIcon.ImageList_generic.Images("Reconcile")
            oF_BR.TsbHeaderRealOption.Image = BddMod.oIcon.ImageList_generic.Images("Expand")
            oF_BR.TsbHeaderLegendOption.Image = BddMod.oIcon.ImageList_graphmenu.Images("BarOption")
            oF_BR.TsbHeaderAxisOption.Image = BddMod.oIcon.ImageList_generic.Images("CalculatorToolbar")
            oF_BR.TsbHeaderGraphCatOption.Image = BddMod.oIcon.ImageList_graphmenu.Images("Option")
            oF_BR.TsbHeaderGraphPieOption.Image = BddMod.oIcon.ImageList_graphmenu.Images("Option")
            oF_BR.TsbHeaderGraphPerOption.Image = BddMod.oIcon.ImageList_graphmenu.Images("BarOption")

            'Label
            oF_BR.TslModBRDisplay.ForeColor = GesFineColor.ColorTextSelect

            'DropDown direction
            oF_BR.TsbHeaderLegendOption.DropDownDirection = ToolStripDropDownDirection.BelowLeft

            ' This line and the bold or underline fonts below are built from the main font's name
            ' and size; Set_FontStyleAddOnly receives the current style plus one extra style, so
            ' the main font's own style is passed along with it.
            oF_BR.TslAccount.Font = New Font(BddMod.oFontMain.Name, BddMod.oFontMain.Size, BddMod.Set_FontStyleAddOnly(BddMod.oFontMain.Style, FontStyle.Bold))
            oF_BR.TslAccount.ForeColor = GesFineColor.ColorTextAlert

            oF_BR.TslModBRSearchParamYear.Font = New Font(BddMod.oFontMain.Name, BddMod.oFontMain.Size, BddMod.Set_FontStyleAddOnly(BddMod.oFontMain.Style, FontStyle.Underline))
            oF_BR.TslModBRSearchParamThirdParty.Font = New Font(BddMod.oFontMain.Name, BddMod.oFontMain.Size, BddMod.Set_FontStyleAddOnly(BddMod.oFontMain.Style, FontStyle.Underline))

            'Label color
            oF_BR.TslBRSearchYear.ForeColor = GesFineColor.ColorTextControl
            oF_BR.TslBRSearchYearFrom.ForeColor = GesFineColor.ColorTextControl
            oF_BR.TslBRSearchYearTo.ForeColor = GesFineColor.ColorTextControl


            'SplitContainer
            oF_BR.SplitContName.Panel1.ForeColor = GesFineColor.ColorTextControl
            oF_BR.SplitContName.Panel2.BackColor = GesFineColor.ColorBackDark

            oF_BR.SplitContainer1.Panel2.BackColor = GesFineColor.ColorGraphBackChart

            'Panel
            oF_BR.PnlBRParam.ForeColor = GesFineColor.ColorTextControl
            oF_BR.PnlBRParamYear.ForeColor = GesFineColor.ColorTextControl

            oF_BR.TslModBRSearchParamPeriodWarningMsg.Font = New Font(BddMod.oFontMain.Name, BddMod.oFontMain.Size, BddMod.Set_FontStyleAddOnly(BddMod.oFontMain.Style, FontStyle.Bold))
            oF_BR.TslModBRSearchParamPeriodWarningMsg.ForeColor = GesFineColor.ColorTextTitle
            oF_BR.TslModBRSearchParamPeriodWarningMsg.BackColor = GesFineColor.ColorBackFlash


            'ZedGraph
            CType(oF_BR.Graph_BR.MasterPane, MasterPane).Border.Color = GesFineColor.ColorGraphBack

            'DGV
            BddMod.Presentation_DGVSynthesis(oF_BR.DGV_BR_Synthesis)
            ' Rows(0) needs the synthesis grid to have at least one row after
            ' Presentation_DGVSynthesis; if it has none, the outer catch makes the function return
            ' False.
            For Each oDcell As DataGridViewCell In oF_BR.DGV_BR_Synthesis.Rows(0).Cells
                oDcell.Style.BackColor = SystemColors.Control
            Next
            For Each oDrow As DataGridViewRow In oF_BR.DGV_BR_Synthesis.Rows
                ' The row height is read from the reference XML once for each row, and every row
                ' gets the same value.
                oDrow.Height = BddMod.GetXml_KeyInteger(BddMod.XmlDocReference, "Height_DGVSynthesis")
                oDrow.Cells(0).Style.BackColor = SystemColors.Control
            Next
            oF_BR.DGV_BR_Synthesis.Rows(0).Cells(0).Style.Font = New Font(BddMod.oFontMain.Name, BddMod.oFontMain.Size, BddMod.Set_FontStyleAddOnly(BddMod.oFontMain.Style, FontStyle.Underline))
            ' Scrollbars are turned off, so any content beyond the fixed row heights is clipped
            ' rather than scrolled.
            oF_BR.DGV_BR_Synthesis.ScrollBars = ScrollBars.None

            '-------------
            'TGV
            '-------------
            If oF_BR.IsHandleCreated = True Then

                'Display
                If oF_BR.SplitContName.Panel2.Controls.Count > 0 Then
                    ' Only the first control of Panel2 is styled, and it must be a TreeGridView;
                    ' DirectCast throws otherwise, and the catch returns False.
                    Dim oTGV As TreeGridView = DirectCast(oF_BR.SplitContName.Panel2.Controls(0), TreeGridView)
                    BddMod.Presentation_TGV_BP(oTGV)
                End If

                'GraphPercent
                If oF_BR.Tbn_Save.CheckState = CheckState.Checked Then
                    'Normally 1 only if GraphStoringDebitAndCredit
                    If oF_BR.Graph_BR.MasterPane.PaneList.Count = 1 Then
                        ' The percent styling is applied only when there is exactly one pane; with
                        ' any other count this block does nothing.
                        Presentation_ZGCBRGraphPer(oF_BR.Graph_BR.MasterPane(0))
                    End If
                End If

                'CategorySynthesis
                If oF_BR.Tbn_Calc.CheckState = CheckState.Checked OrElse oF_BR.Tbn_plot.CheckState = CheckState.Checked Then

                    For i As Integer = 0 To oF_BR.Graph_BR.MasterPane.PaneList.Count - 1
                        ' Every pane gets the category styling when either category view is
                        ' checked, whatever the number of panes.
                        Presentation_ZGCBRGraphCat(oF_BR.Graph_BR.MasterPane(i))
                    Next

                End If

                ' Invalidate forces the graph to repaint with the new colors.
                oF_BR.Graph_BR.Invalidate()

            End If

            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Styles one percent-graph pane: background, axes and the fill of known bar series. Errors are
    ''' shown in a message dialog instead of being passed to the caller.
    ''' </summary>
    Private Sub Presentation_ZGCBRGraphPer(ByVal oGp As GraphPane)
        Try
            With oGp

                'Color
                .Fill.Color = GesFineColor.ColorGraphBack
                .Chart.Fill.Type = FillType.Solid
                .Chart.Fill.Color = GesFineColor.ColorGraphBackChart
                .Chart.Border.Color = GesFineColor.ColorGraphAxis

                'X Axis
                With .XAxis
                    ' The tick-label size comes from the main font's pixel height minus 2; for
                    ' example, a Height of 15 gives a scale font size of 13.
                    .Scale.FontSpec.Size = BddMod.oFontMain.Height - 2
                    .Scale.FontSpec.FontColor = GesFineColor.ColorGraphText
                    .MajorTic.Color = GesFineColor.ColorGraphAxis
                    .MinorTic.Color = GesFineColor.ColorGraphAxis
                End With

                'Y Axis
                With .YAxis
                    .Scale.FontSpec.Size = BddMod.oFontMain.Height - 2
                    .Scale.FontSpec.FontColor = GesFineColor.ColorGraphText
                    .Color = GesFineColor.ColorGraphAxis
                    .MajorGrid.Color = GesFineColor.ColorGraphGrid
                    .MajorTic.Color = GesFineColor.ColorGraphAxis
                    .MinorTic.Color = GesFineColor.ColorGraphAxis
                End With

                'Y2 Axis
                With .Y2Axis
                    ' The Y2 axis is restyled only while TsiGraphLine is checked; otherwise it
                    ' keeps its current settings.
                    If TsiGraphLine.Checked = True Then
                        .Scale.FontSpec.Size = BddMod.oFontMain.Height - 2
                        .Scale.FontSpec.FontColor = GesFineColor.ColorGraphLineSelect
                        .Color = GesFineColor.ColorGraphAxis
                        .MajorGrid.Color = GesFineColor.ColorGraphGrid
                        .MajorTic.Color = GesFineColor.ColorGraphAxis
                        .MinorTic.Color = GesFineColor.ColorGraphAxis
                    End If
                End With

                Dim i As Integer
                For i = 0 To .CurveList.Count - 1 Step 1

                    ' Only bar curves are recolored, and only when the label text exactly matches
                    ' one of the three keys; other bars and line curves keep their fill.
                    If .CurveList(i).IsBar Then

                        Dim oStLabel As String = .CurveList(i).Label.Text
                        If oStLabel = "TxtDebit" Then
                            ' The three-color fill puts the "2" color at both outer stops and the
                            ' "1" color in the middle.
                            CType(.CurveList(i), BarItem).Bar.Fill = New Fill(GesFineColor.ColorGraphBarDebit2, GesFineColor.ColorGraphBarDebit1, GesFineColor.ColorGraphBarDebit2)
                        ElseIf oStLabel = "TxtCredit" Then
                            CType(.CurveList(i), BarItem).Bar.Fill = New Fill(GesFineColor.ColorGraphBarCredit2, GesFineColor.ColorGraphBarCredit1, GesFineColor.ColorGraphBarCredit2)
                        ElseIf oStLabel = "TxtBalanceSimple" Then
                            CType(.CurveList(i), BarItem).Bar.Fill = New Fill(GesFineColor.ColorGraphBarBalance2, GesFineColor.ColorGraphBarBalance1, GesFineColor.ColorGraphBarBalance2)
                        End If

                    End If

                Next

            End With

        Catch ex As Exception
            BddMod.oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "Error")
        End Try
    End Sub

    ''' <summary>
    ''' Same background and X/Y styling as the percent pane, but the Y2 axis is always styled, with
    ''' the normal text color, and curve fills are left unchanged.
    ''' </summary>
    Private Sub Presentation_ZGCBRGraphCat(ByVal oGp As GraphPane)
        Try
            With oGp

                'Color
                .Fill.Color = GesFineColor.ColorGraphBack
                .Chart.Fill.Type = FillType.Solid
                .Chart.Fill.Color = GesFineColor.ColorGraphBackChart
                .Chart.Border.Color = GesFineColor.ColorGraphAxis

                'X Axis
                With .XAxis
                    .Scale.FontSpec.Size = BddMod.oFontMain.Height - 2
                    .Scale.FontSpec.FontColor = GesFineColor.ColorGraphText
                    .MajorTic.Color = GesFineColor.ColorGraphAxis
                    .MinorTic.Color = GesFineColor.ColorGraphAxis
                End With


                'Y Axis
                With .YAxis
                    .Scale.FontSpec.Size = BddMod.oFontMain.Height - 2
                    .Scale.FontSpec.FontColor = GesFineColor.ColorGraphText
                    .Color = GesFineColor.ColorGraphAxis
                    .MajorGrid.Color = GesFineColor.ColorGraphGrid
                    .MajorTic.Color = GesFineColor.ColorGraphAxis
                    .MinorTic.Color = GesFineColor.ColorGraphAxis
                End With

                'Y2 Axis
                With .Y2Axis
                    .Scale.FontSpec.Size = BddMod.oFontMain.Height - 2
                    .Scale.FontSpec.FontColor = GesFineColor.ColorGraphText
                    .Color = GesFineColor.ColorGraphAxis
                    .MajorGrid.Color = GesFineColor.ColorGraphGrid
                    .MajorTic.Color = GesFineColor.ColorGraphAxis
                    .MinorTic.Color = GesFineColor.ColorGraphAxis
                End With


            End With

        Catch ex As Exception
            BddMod.oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "Error")
        End Try
    End Sub

#End Region

#Region "SearchParam"

    'Init BR View
    Private Sub Init_Display()
        ' A closing, disposed or not-yet-created form is skipped, so the method can be called
        ' safely from events that fire during creation or teardown.
        Try
            If Disposing = False AndAlso IsDisposed = False AndAlso Created = True Then

                'Global Variable
                BRSetting.A_NbDecimalMax = CInt(BddMod.Run_FunctionStaticFromPlugin(Path.Combine(Path.Combine(oPlugin.Info.DirectoryPath, "CH"), "Display.dll"), "Display.Manage", "A_NbDecimalMax"))
                BRSetting.A_NbDecimalDisplay = CInt(BddMod.Run_FunctionStaticFromPlugin(Path.Combine(Path.Combine(oPlugin.Info.DirectoryPath, "CH"), "Display.dll"), "Display.Manage", "A_NbDecimalDisplay"))

                'Search Param
                BddMod.Get_YearTransactionCombo(TsComboYear, "sp_Get_YearTransaction", Nothing, False, BRSetting.iYear, BPVariable.bGlobalInProgress, 0)
                ' When the combo has no selection (for example, no transaction years), the stored
                ' year is reset to 0 instead of keeping an old value.
                If TsComboYear.SelectedItem IsNot Nothing Then
                    BRSetting.iYear = CInt(TsComboYear.SelectedItem)
                Else
                    BRSetting.iYear = 0
                End If

                ' The third-party list is filtered by the current values of the start and end date
                ' pickers, so those pickers must hold the intended range before this call.
                BddMod.Get_ThirdPartyAllCombo(TsComboThirdParty, "sp_Get_ThirdPartyBRTrnCate", TsDtpDateStart.Value, TsDtpDateEnd.Value, BRSetting.stThirdparty, BPVariable.bGlobalInProgress)

                'AccountType init
                Dim oG As New BddMod.GraphTag
                oG.oGraphType = BddMod.GraphType.PerBR
                ' The category tree comes from the "CH" plugin's item control and is passed, with
                ' iPositionAccount by reference, to the currency lookup.
                Dim oTvwCategory As TreeView = CType(CType(BddMod.Get_Plugin("CH"), PluginUIInterface.IPlugin).ReturnControlOfItems(), TreeView)
                Dim iPositionAccount As Integer
                Dim stCurrency As String = BddMod.Get_AccountCommonCurrency(oTvwCategory, iPositionAccount)
                ' The flag is set to True when a common currency string is returned or when
                ' iPositionAccount comes back as 0; only then is the currency stored in the graph
                ' tag.
                If stCurrency <> String.Empty OrElse iPositionAccount = 0 Then

                    'Curency with only 1 currency
                    fj = True
                    oG.stCurrency = stCurrency
                    'Normal procedure
                    TslAccount.Text = String.Empty

                    'interval months from year
                    Set_GraphictBRSearchParamIntervalMonth()

                Else

                    ' On the False path the toolbar is laid out first and then the many-currency
                    ' message is shown in TslAccount. On the True path that label is cleared
                    ' instead.
                    fj = False
                    Set_GraphictBRSearchParamIntervalMonth()
                    TslAccount.Text = BddMod.SpaceEx(1) & BddMod.oRM.GetString("AccountManyCurrency")

                End If

                'Graph DISPLAY---------------
                Me.Graph_BR.Tag = oG

            End If

        Catch ex As Exception
            BddMod.oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "Error")
        End Try
    End Sub


    'Refresh Display
    Private Sub Refresh_Display(ByVal eType As BddMod.RefreshType)
        Try
            ' The checks do not exclude each other, so every checked toggle runs its update, in
            ' grid, percent, category-percent, category order. Each update receives its own
            ' need-update flag from BRSetting.
            If Disposing = False AndAlso IsDisposed = False AndAlso Created = True Then

                If Me.Tbn_open.CheckState = CheckState.Checked Then
                    Update_BR_Grid(BRSetting.bNeedUpdateModBRGrid)
                End If

                If Me.Tbn_Save.CheckState = CheckState.Checked Then
                    Update_BR_GraphPer(BRSetting.bNeedUpdateModBRGraphPer)
                End If


                If Me.Tbn_Calc.CheckState = CheckState.Checked Then
                    Update_BR_GraphCatPer(BRSetting.bNeedUpdateModBRGraphCatPer)
                End If

                If Me.Tbn_plot.CheckState = CheckState.Checked Then
                    Update_BR_GraphCat(BRSetting.bNeedUpdateModBRGraphCat)
                End If


                'Empty bad displaying ajout 1.34.2.0
                If Me.DGV_BR_Synthesis.FirstDisplayedCell IsNot Nothing Then
                    Me.DGV_BR_Synthesis.FirstDisplayedCell.Selected = False
                End If


            End If
        Catch ex As Exception
            BddMod.oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "Error")
        End Try
    End Sub

    'Display control on the interface the presence or not of Year Thirparty Filter
    Private Sub Set_GraphictBRSearchParamIntervalMonth()
        Try
            Me.TslBRSearchYearTo.Visible = fj
            Me.TssAccount.Visible = fj

            If Me.Tbn_open.CheckState = CheckState.Checked Then
                Me.TsbHeaderLegendOption.Visible = True
                Me.TsmiModBRExpandCollapse.Visible = True
                Me.TsmiModBRSearch.Visible = True
                Me.TssModBRExpandCollapse.Visible = True

                Me.TslBRSearchYear.Visible = fj
                Me.TscModBRSearchParamPeriod.Visible = fj
                Me.TslBRSearchYearFrom.Visible = fj
                Me.TscBRSearchParamYearTo.Visible = fj
            Else
                Me.TsbHeaderLegendOption.Visible = False
                Me.TsmiModBRExpandCollapse.Visible = False
                Me.TsmiModBRSearch.Visible = False
                Me.TssModBRExpandCollapse.Visible = False

                Me.TslBRSearchYear.Visible = False
                Me.TscModBRSearchParamPeriod.Visible = False
                Me.TslBRSearchYearFrom.Visible = False
                Me.TscBRSearchParamYearTo.Visible = False
            End If

            ' Index 0 shows the year combo and month range. Any other index, including -1 when
            ' nothing is selected, shows the third-party range and the year/date-picker controls
            ' instead.
            Select Case Me.TscModBRSearchParamPeriod.SelectedIndex

                Case 0       'Year

                    Me.TslModBRSearchParamPeriodFrom.Visible = True
                    Me.TsComboYear.Visible = True

                    Me.TscModBrSearchParamMonthFrom.Visible = True
                    Me.TscModBrSearchParamMonthTo.Visible = True

                    Me.TslModBRSearchParamYear.Visible = False
                    Me.TscModBrSearchParamThirdPartyFrom.Visible = False
                    Me.TslModBRSearchParamThirdPartyTo.Visible = False
                    Me.TscModBrSearchParamThirdPartyTo.Visible = False

                    Me.TscBRSearchParamYearFrom.Visible = False
                    Me.TsDtpModBRSearchParamFrom.Visible = False
                    Me.TsDtpModBRSearchParamTo.Visible = False

                Case Else

                    Me.TslModBRSearchParamPeriodFrom.Visible = False
                    Me.TsComboYear.Visible = False

                    Me.TscModBrSearchParamMonthFrom.Visible = False
                    Me.TscModBrSearchParamMonthTo.Visible = False

                    Me.TslModBRSearchParamYear.Visible = True
                    Me.TscModBrSearchParamThirdPartyFrom.Visible = True
                    Me.TslModBRSearchParamThirdPartyTo.Visible = True
                    Me.TscModBrSearchParamThirdPartyTo.Visible = True

                    Me.TscBRSearchParamYearFrom.Visible = True
                    Me.TsDtpModBRSearchParamFrom.Visible = True
                    Me.TsDtpModBRSearchParamTo.Visible = True

            End Select

        Catch ex As Exception
            BddMod.oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "Error")
        End Try
    End Sub

    ''' <summary>
    ''' Refreshes two toggle menu items from BRSetting before they are displayed: a checked flag
    ''' shows the toggle icon and checks the item, and an unchecked flag clears the icon and
    ''' unchecks the item.
    ''' </summary>
    Private Sub PluginBox_BringToFront(sender As Object, e As System.ComponentModel.CancelEventArgs)
        Try

            'EnableMultiAccount
            If BRSetting.EnableMultiAccount = True Then
                Me.TsiSAMultiAccount.Image = BddMod.oIcon.ImageList_generic.Images("ToggleBresaolaFillet")
                Me.TsiSAMultiAccount.CheckState = CheckState.Checked
            Else
                Me.TsiSAMultiAccount.Image = Nothing
                Me.TsiSAMultiAccount.CheckState = CheckState.Unchecked
            End If

            'DisplayCatWithoutvalue
            If BRSetting.DisplayCatWithoutValue = True Then
                Me.TsiModBRSearchParamDisplayCatWithoutValue.Image = BddMod.oIcon.ImageList_generic.Images("ToggleBresaolaFillet")
                Me.TsiModBRSearchParamDisplayCatWithoutValue.CheckState = CheckState.Checked
            Else
                Me.TsiModBRSearchParamDisplayCatWithoutValue.Image = Nothing
                Me.TsiModBRSearchParamDisplayCatWithoutValue.CheckState = CheckState.Unchecked
            End If

        Catch ex As Exception
            BddMod.oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "Error")
        End Try

    End Sub

    ''' <summary>
    ''' DoEvents processes the pending window messages as soon as the drop-down closes, so the area
    ''' it covered is repainted before any later work starts.
    ''' </summary>
    Private Sub PluginBox_DropDownClosed(sender As Object, e As ToolStripDropDownClosedEventArgs)
        System.Windows.Forms.Application.DoEvents()
    End Sub


#End Region


End Class
