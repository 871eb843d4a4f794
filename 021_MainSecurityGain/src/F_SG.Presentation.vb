' Styles the F_SG form and its ZedGraph panes from the shared font, colour and icon settings in
' BddMod and GesFineColor, and switches the form between two views. One view is backed by
' Load_ModGainGraph and PnlOption, the other by Run_Refresh and the tree grid in Panel2, and two
' toolbar buttons act as a pair that always leaves exactly one checked. Changes to line type,
' currency, date range or language write their choice to BddMod XML keys, mark both views stale
' and funnel into RefreshSecurityGain. RefreshSecurityGain then either reloads the visible view or
' asks the history plugin to update. The shared flag SecurityGainVariable.bGlobalInProgress blocks
' re-entry: handlers do nothing while it is set, and code that changes controls itself sets it so
' the resulting change events are ignored.
Imports System.Drawing.Printing
Imports System.IO
Imports AdvancedDataGridView
Imports ExpandableGridView.ExpandableTreeGridView
Imports GesFineBdd
Imports GesFineClass
Imports GesFineIcon
Imports GesFineMsg
Imports PluginUIInterface
Imports ZedGraph

Partial Public Class F_SG
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Arms SelectValueDTP, which acts only while this is True and clears it after a successful
    ''' refresh, so one arming gives at most one refresh.
    ''' </summary>
    Private dtpBool As Boolean

#Region "Presentation"
    ''' <summary>
    ''' Styles the form passed in, not necessarily Me, and returns True on success or False when any
    ''' step throws; the exception is swallowed rather than shown.
    ''' </summary>
    Public Function Presentation_F_SG(ByVal oF_SG As F_SG) As Boolean
        Try
            oF_SG.Font = BddMod.oFontMain

            ' Scaling runs before the per-control fonts and images below are assigned.
            BddMod.Set_ScalePanel(oF_SG, oF_SG.Controls, Nothing)

            'Icone sur btn Curve
            oF_SG.TS_bt_Delta_Graph.Image = BddMod.oIcon.ImageList_generic.Images(UnitePrincipal)
            oF_SG.TS_bt_Zoom_XAxis_on_Variation.Image = BddMod.oIcon.ImageList_generic.Images(UniteRessource)
            oF_SG.RefreshDataInToolStrip.Image = BddMod.oIcon.ImageList_generic.Images(TableActualiser)
            oF_SG.BtnCurveAccumulate.Image = BddMod.oIcon.ImageList_generic.Images(Cumul)

            ' The label font keeps the main font's name and size, with its style taken from
            ' Set_FontStyleAddOnly given Bold.
            oF_SG.LblCurveAccumulate.Font = New Font(BddMod.oFontMain.Name, BddMod.oFontMain.Size, BddMod.Set_FontStyleAddOnly(BddMod.oFontMain.Style, FontStyle.Bold))
            oF_SG.LblCurveAccumulate.ForeColor = GesFineColor.ColorTextTitle
            oF_SG.LblCurveAccumulate.BackColor = GesFineColor.ColorBackFlash


            oF_SG.Lbl_SG_20180215_DateMin.ForeColor = GesFineColor.ColorTextControl
            oF_SG.Lbl_SG_20180215_DateMin_Title.ForeColor = GesFineColor.ColorTextControl
            oF_SG.Lbl_SG_20180215_DateMax.ForeColor = GesFineColor.ColorTextControl
            oF_SG.Lbl_SG_20180215_DateMax_Title.ForeColor = GesFineColor.ColorTextControl

            oF_SG.BtnRefreshGraphAll.Image = BddMod.oIcon.ImageList_generic.Images(ZoomGraph)
            oF_SG.BtnRefreshGraphAll.DropDownDirection = ToolStripDropDownDirection.BelowLeft
            oF_SG.HistoryBack.Image = BddMod.oIcon.ImageList_graphmenu.Images(ArrowLeftSpecial)
            oF_SG.MenuIconCommentSelect.Image = BddMod.oIcon.ImageList_generic.Images(Commentaire)
            oF_SG.HistoryForward.Image = BddMod.oIcon.ImageList_graphmenu.Images(ArrowRightSpecial)
            oF_SG.GraphScaleAuto.Image = BddMod.oIcon.ImageList_graphmenu.Images(Fillet)
            oF_SG.BtnRefreshGraph.Image = BddMod.oIcon.ImageList_graphmenu.Images(ArrowLeftSpecial)

            oF_SG.Lbl_SG_Title.ForeColor = GesFineColor.ColorTextSelect

            oF_SG.HistoryBack.DropDownDirection = ToolStripDropDownDirection.BelowLeft
            oF_SG.ShowListForBuy.Image = BddMod.oIcon.ImageList_generic.Images(Achat)
            oF_SG.ShowListForSell.Image = BddMod.oIcon.ImageList_generic.Images(Vente)
            oF_SG.ListShareHistoryForward.Image = BddMod.oIcon.ImageList_generic.Images(Achat)
            oF_SG.ListShareHistoryBack.Image = BddMod.oIcon.ImageList_generic.Images(Vente)
            oF_SG.Lbl_SG_20180215_Over_Total.Font = New Font(BddMod.oFontMain.Name, BddMod.oFontMain.Size, BddMod.Set_FontStyleAddOnly(BddMod.oFontMain.Style, FontStyle.Underline))
            oF_SG.Chart.MasterPane.Border.Color = GesFineColor.ColorGraphBack

            oF_SG.spl.Panel1.ForeColor = GesFineColor.ColorTextControl

            ' Plugin tables are updated in Multi mode only once the window handle exists and the
            ' chart holds exactly one pane, so a call made before the form is shown skips this.
            If oF_SG.IsHandleCreated AndAlso oF_SG.Chart.MasterPane.PaneList.Count = 1 Then
                BddMod.Update_PluginTables(STR_PluginNameSecurityGain, False, BddMod.MultiOrSingleMode.Multi)
            End If

            ' Panel2 holding exactly one control is taken to mean it is the tree grid; if that
            ' control were another type, the implicit cast would throw and the function would
            ' return False.
            If oF_SG.IsHandleCreated AndAlso oF_SG.Panel2.Controls.Count = 1 Then
                Dim oTreeGridView As AdvancedDataGridView.TreeGridView = oF_SG.Panel2.Controls(0)
                BddMod.Presentation_TGV_GainPR(oTreeGridView)

            End If

            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
#End Region

#Region "ZedGraph"


    ''' <summary>
    ''' Applies theme colours to the legend, the pane, the chart area and all three axes of one
    ''' pane; any error is shown in a dialog instead of being passed to the caller.
    ''' </summary>
    Private Sub Graph_PluginSG_GraphPane(ByVal oGraphPane As GraphPane)
        Try

            With oGraphPane
                .Legend.Border.IsVisible = False
                ' Legend text uses the main font's pixel Height as its size, while the axis scale
                ' labels below use Height - 2, so a height of 15 gives legend 15 and axis labels
                ' 13.
                .Legend.FontSpec.Size = BddMod.oFontMain.Height
                .Legend.FontSpec.FontColor = GesFineColor.ColorGraphText
                ' Leaves a fixed 15-unit gap above the chart.
                .Margin.Top = 15

                .Legend.Fill.Color = GesFineColor.ColorGraphBack
                .Legend.Fill.Type = FillType.Solid
                .Fill.Color = GesFineColor.ColorGraphBack
                .Chart.Fill.Type = FillType.Solid
                .Chart.Fill.Color = GesFineColor.ColorGraphBackChart
                .Chart.Border.Color = GesFineColor.ColorGraphAxis

                ' Only the tic colours are set on the X axis; unlike the Y axes, its axis line
                ' colour and major grid colour are left as they are.
                With .XAxis
                    .Scale.FontSpec.Size = BddMod.oFontMain.Height - 2
                    .Scale.FontSpec.FontColor = GesFineColor.ColorGraphText
                    .MajorTic.Color = GesFineColor.ColorGraphAxis
                    .MinorTic.Color = GesFineColor.ColorGraphAxis
                End With


                With .YAxis
                    .Scale.FontSpec.Size = BddMod.oFontMain.Height - 2
                    .Scale.FontSpec.FontColor = GesFineColor.ColorGraphText
                    .Color = GesFineColor.ColorGraphAxis
                    .MajorGrid.Color = GesFineColor.ColorGraphGrid
                    .MajorTic.Color = GesFineColor.ColorGraphAxis
                    .MinorTic.Color = GesFineColor.ColorGraphAxis
                End With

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
            BddMod.oMsg.ShowDialog(ex.Message + System.Environment.NewLine + ex.StackTrace, STR_PluginNameSecurityGain, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

#End Region

#Region "Update Presentation"
    ''' <summary>
    ''' Pulls the decimal settings from the portfolio plugin's static functions, and only while the
    ''' form is created and not being disposed. CInt throws if a returned value cannot be converted,
    ''' and that failure ends in the dialog.
    ''' </summary>
    Private Sub RefreshPluginSG_NbDecimal()
        Try
            If Not Disposing AndAlso Not IsDisposed AndAlso Created Then

                SecurityGainSetting.A_NbDecimalMax = CInt(BddMod.Run_FunctionStaticFromPlugin(Path.Combine(Path.Combine(My.Application.Info.DirectoryPath, PluginFolder_SecurityGainPortfolio), STR_PluginNameSecurityGainPortfolio), STR_Module, STR_Function_CurrencyToStringFromDecimal_Std, Nothing))

                SecurityGainSetting.A_NbDecimalDisplay = CInt(BddMod.Run_FunctionStaticFromPlugin(Path.Combine(Path.Combine(My.Application.Info.DirectoryPath, PluginFolder_SecurityGainPortfolio), STR_PluginNameSecurityGainPortfolio), STR_Module, STR_Function_NbDecimalDisplay, Nothing))
            End If
        Catch ex As Exception
            BddMod.oMsg.ShowDialog(ex.Message + System.Environment.NewLine + ex.StackTrace, STR_PluginNameSecurityGain, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub
    ''' <summary>
    ''' Picks a refresh path from the refresh type. LoadXml and csv always reload.
    ''' CurrentEquityFromXml reloads only when TS_cbExtend is at index 1 and TS_cb_Min is at 0 or 1.
    ''' Every other case only asks the history plugin to update. For example, CurrentEquityFromXml
    ''' with TS_cbExtend at 0 takes the history path and neither view is reloaded.
    ''' </summary>
    Private Sub RefreshSecurityGain(ByVal ERefreshType As BddMod.RefreshType)
        Dim bMultiLineLimitedLoadYear As Boolean
        Try
            ' Skipped entirely for a form that is not yet created or is being torn down, so early
            ' or late events do no work.
            If Not Disposing AndAlso Not IsDisposed AndAlso Created Then

                bMultiLineLimitedLoadYear = False
                If ERefreshType = BddMod.RefreshType.LoadXml OrElse ERefreshType = BddMod.RefreshType.csv Then
                    bMultiLineLimitedLoadYear = True
                ElseIf ERefreshType = BddMod.RefreshType.CurrentEquityFromXml AndAlso TS_cbExtend.SelectedIndex = 1 AndAlso (TS_cb_Min.SelectedIndex = 0 OrElse TS_cb_Min.SelectedIndex = 1) Then
                    bMultiLineLimitedLoadYear = True
                Else
                    BddMod.Run_SubStaticFromPlugin(Path.Combine(My.Application.Info.DirectoryPath, PluginFolder_SecurityGainHistory), STR_PluginNameSecurityGainHistory, STR_Sub_UpdateHistory, True)
                End If

                ' Only the view whose button is checked is reloaded, and it gets its own
                ' need-update flag, so the hidden view keeps its stale flag until it is shown.
                If bMultiLineLimitedLoadYear Then

                    If TS_bt_Delta_Graph.CheckState = CheckState.Checked Then
                        Load_ModGainGraph(SecurityGainSetting.bNeedUpdateModGainGraph, ERefreshType)
                    End If

                    If TS_bt_Zoom_XAxis_on_Variation.CheckState = CheckState.Checked Then
                        Run_Refresh(SecurityGainSetting.bNeedUpdateModGainGrid, ERefreshType)
                    End If

                End If
            End If
        Catch ex As Exception
            BddMod.oMsg.ShowDialog(ex.Message + System.Environment.NewLine + ex.StackTrace, STR_PluginNameSecurityGain, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub


#End Region

#Region "CheckBox"

#Region "SecurityGain_ModGain"

    ''' <summary>
    ''' Ignored while a programmatic change is in progress; otherwise the history plugin's
    ''' LoadXml4Load runs before the view switch.
    ''' </summary>
    Private Sub SecurityGain_ModGain_CheckBox_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If SecurityGainVariable.bGlobalInProgress = False Then
            BddMod.Run_SubStaticFromPlugin(Path.Combine(My.Application.Info.DirectoryPath, PluginFolder_SecurityGainHistory), STR_PluginNameSecurityGainHistory, STR_Sub_LoadXml4Load, Nothing, True)
            Btn_SG_Graph_Check(True)
        End If
    End Sub
    ''' <summary>
    ''' Switches to the graph view when its button is checked, and hides or shows the toolbar items
    ''' that belong only to the grid view. The flag is set first, so unchecking the other button
    ''' does not run that button's handler and cause a second switch.
    ''' </summary>
    Public Sub Btn_SG_Graph_Check(ByVal bUpdateHistory As Boolean)
        Try
            SecurityGainVariable.bGlobalInProgress = True

            If TS_bt_Delta_Graph.CheckState = CheckState.Checked Then
                TS_bt_Zoom_XAxis_on_Variation.CheckState = CheckState.Unchecked
                HistoryBack.Visible = False
                BtnRefreshGraphAll.Visible = False
                Lbl_SG_20180215_DateMax_Title.Visible = False
                BtnExportExcel.Visible = False
                ShowListForSell.Visible = False
                ShowListForBuy.Visible = False
                HistoryDelete.Visible = False
                Lbl_SG_20180215_DateMax.Visible = True
                TS_Lbl_Max.Visible = True
                Lbl_SG_20180215_DateMin_Title.Visible = True
                TS_cb_Min.Visible = True
                Index_Add_Del.Visible = True
                SG_Date_Add.Visible = True
                TS_Lbl_Min.Visible = True
                Lbl_SG_20180215_Total.Invalidate()

                SecurityGainSetting.IndexOfSubPlugin = 1

                ' Reloads the graph and then notifies the history plugin with this plugin's name;
                ' callers pass False to change the layout without reloading data.
                If bUpdateHistory Then
                    Load_ModGainGraph(SecurityGainSetting.bNeedUpdateModGainGraph, BddMod.RefreshType.LoadXml)
                    BddMod.Run_SubStaticFromPlugin(Path.Combine(My.Application.Info.DirectoryPath, PluginFolder_SecurityGainHistory), STR_PluginNameSecurityGainHistory, STR_Sub_LoadXml4Load, STR_PluginNameSecurityGain, False)
                End If

                ' PnlOption and Panel2 are swapped so only the panel of the active view is
                ' visible.
                PnlOption.Visible = True
                Panel2.Visible = False
            Else

                ' Reached when the user unchecks the active button: it is checked again, so the
                ' form never ends up with neither view selected. The flag makes the resulting
                ' event a no-op.
                TS_bt_Delta_Graph.CheckState = CheckState.Checked

            End If

            SecurityGainVariable.bGlobalInProgress = False
        Catch ex As Exception
            ' The flag is also cleared on failure; otherwise every handler guarded by it would
            ' stay disabled.
            SecurityGainVariable.bGlobalInProgress = False
            BddMod.oMsg.ShowDialog(ex.Message + System.Environment.NewLine + ex.StackTrace, STR_PluginNameSecurityGain, MessageBoxButtons.OK, MessageBoxIcon.None)

        End Try

    End Sub

#Region "SecurityGain_ModGain_Grid"

    ''' <summary>
    ''' Mirror of the graph handler for the grid button: ignored while a change is in progress,
    ''' otherwise it loads the history XML and then switches views.
    ''' </summary>
    Private Sub SecurityGain_ModGain_Grid_CheckBox_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If SecurityGainVariable.bGlobalInProgress = False Then
            BddMod.Run_SubStaticFromPlugin(Path.Combine(My.Application.Info.DirectoryPath, PluginFolder_SecurityGainHistory), STR_PluginNameSecurityGainHistory, STR_Sub_LoadXml4Load, Nothing, True)
            Btn_SG_Grid_Check(True)
        End If
    End Sub

    ''' <summary>
    ''' Grid counterpart of Btn_SG_Graph_Check. It unchecks the graph button, shows the items the
    ''' graph view hides, hides the graph-only date controls and sets IndexOfSubPlugin to 2 instead
    ''' of 1.
    ''' </summary>
    Public Sub Btn_SG_Grid_Check(ByVal bUpdateHistory As Boolean)
        Try
            SecurityGainVariable.bGlobalInProgress = True

            If TS_bt_Zoom_XAxis_on_Variation.CheckState = CheckState.Checked Then
                TS_bt_Delta_Graph.CheckState = CheckState.Unchecked
                HistoryBack.Visible = True
                BtnRefreshGraphAll.Visible = True
                Lbl_SG_20180215_DateMax_Title.Visible = True
                BtnExportExcel.Visible = True
                ShowListForSell.Visible = True
                ShowListForBuy.Visible = True
                HistoryDelete.Visible = True
                Lbl_SG_20180215_DateMax.Visible = False
                TS_Lbl_Max.Visible = False
                Lbl_SG_20180215_DateMin_Title.Visible = False
                TS_cb_Min.Visible = False
                Index_Add_Del.Visible = False
                SG_Date_Add.Visible = False
                TS_Lbl_Min.Visible = False
                Lbl_SG_20180215_Total.Invalidate()

                SecurityGainSetting.IndexOfSubPlugin = 2

                ' Reloads the grid through Run_Refresh and then notifies the history plugin, in
                ' the same order as the graph path.
                If bUpdateHistory Then
                    Run_Refresh(SecurityGainSetting.bNeedUpdateModGainGrid, BddMod.RefreshType.LoadXml)
                    BddMod.Run_SubStaticFromPlugin(Path.Combine(My.Application.Info.DirectoryPath, PluginFolder_SecurityGainHistory), STR_PluginNameSecurityGainHistory, STR_Sub_LoadXml4Load, STR_PluginNameSecurityGain, False)

                End If

                Panel2.Visible = True
                PnlOption.Visible = False


            Else
                ' Keeps one view selected when the active grid button is unchecked, as in the
                ' graph path.
                TS_bt_Zoom_XAxis_on_Variation.CheckState = CheckState.Checked
            End If

            SecurityGainVariable.bGlobalInProgress = False
        Catch ex As Exception
            SecurityGainVariable.bGlobalInProgress = False
            BddMod.oMsg.ShowDialog(ex.Message + System.Environment.NewLine + ex.StackTrace, STR_PluginNameSecurityGain, MessageBoxButtons.OK, MessageBoxIcon.None)


        End Try
    End Sub

#End Region

#End Region

    ''' <summary>
    ''' Reapplies the stored date range after a language change, clears cached data in the history
    ''' and compare plugins, and forces a full reload of both views before reporting completion to
    ''' BddMod.
    ''' </summary>
    Private Sub BddMod_eLanguageChange(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            ' The min and max indices are read from the reference XML document under this plugin's
            ' name; they are the same keys that RefreshDTP and RefreshDateTGV write.
            Dim oMinDate As Integer = BddMod.GetXml_KeyInteger(BddMod.XmlDocReference, XMLkey_Global_USETimeMinIndex, STR_PluginNameSecurityGain)
            Dim oMaxDate As Integer = BddMod.GetXml_KeyInteger(BddMod.XmlDocReference, XMLkey_Global_USETimeMaxIndex, STR_PluginNameSecurityGain)

            Call BddMod.Get_DateMaxDTP(Tpick2, oMinDate, tpick, oMaxDate, SecurityGainVariable.bGlobalInProgress, False)

            d_Cmb_Month2.SelectedValue = oMinDate
            d_Cmb_Month.SelectedValue = oMaxDate

            ' Get_Plugin can return Nothing, so each plugin is reset only when it is present.
            Dim oPluginHistoryNew As Object = BddMod.Get_Plugin(STR_PluginNameSecurityGainHistory, False)

            If Not oPluginHistoryNew Is Nothing Then
                CType(oPluginHistoryNew, IPlugin).ResetData()
            End If

            oPluginHistoryNew = BddMod.Get_Plugin(STR_PluginNameSecurityGainCompare, False)

            If Not oPluginHistoryNew Is Nothing Then
                CType(oPluginHistoryNew, IPlugin).ResetData()
            End If


            ' Both views are marked stale even though RefreshSecurityGain reloads only the checked
            ' one; the other reloads with its flag set when the user switches to it.
            SecurityGainSetting.bNeedUpdateModGainGraph = True
            SecurityGainSetting.bNeedUpdateModGainGrid = True

            RefreshSecurityGain(BddMod.RefreshType.LoadXml)
            ' Completion is reported only after the refresh returns; an exception skips it and
            ' goes to the dialog.
            BddMod.Update_PluginDone(STR_PluginNameSecurityGain)

        Catch ex As Exception
            BddMod.oMsg.ShowDialog(ex.Message + System.Environment.NewLine + ex.StackTrace, STR_PluginNameSecurityGain, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Triggers BddMod's calculation without touching this form's stale flags.
    ''' </summary>
    Private Sub RefreshPluginDataInToolStrip(ByVal sender As Object, ByVal e As EventArgs)
        Call BddMod.Run_Calc()
    End Sub

    ''' <summary>
    ''' Saves the TS_cbExtend index as the default line type. The same index also decides, in
    ''' RefreshSecurityGain, whether CurrentEquityFromXml reloads.
    ''' </summary>
    Private Sub LineTypeBenchMark(ByVal sender As Object, ByVal e As EventArgs)
        If SecurityGainVariable.bGlobalInProgress = False Then
            BddMod.SetXml_KeyValue(XMLkey_SG_DefaultLineType, TS_cbExtend.SelectedIndex, STR_PluginNameSecurityGain)

            SecurityGainSetting.bNeedUpdateModGainGraph = True
            SecurityGainSetting.bNeedUpdateModGainGrid = True

            RefreshSecurityGain(BddMod.RefreshType.LoadXml)

        End If
    End Sub

    ''' <summary>
    ''' Saves the TS_cb_Min index as the default currency; like TS_cbExtend, it feeds the
    ''' CurrentEquityFromXml test in RefreshSecurityGain.
    ''' </summary>
    Private Sub CurrenciesBenchMark(ByVal sender As Object, ByVal e As EventArgs)
        If SecurityGainVariable.bGlobalInProgress = False Then
            BddMod.SetXml_KeyValue(XMLkey_SG_DefaultChangeDevise, TS_cb_Min.SelectedIndex, STR_PluginNameSecurityGain)

            SecurityGainSetting.bNeedUpdateModGainGraph = True
            SecurityGainSetting.bNeedUpdateModGainGrid = True

            RefreshSecurityGain(BddMod.RefreshType.LoadXml)

        End If


    End Sub

#Region "Date"
    ''' <summary>
    ''' Handles a change to the min-date combo. It stores the combo value as the min index,
    ''' recomputes both date pickers and reloads with both views marked stale.
    ''' </summary>
    Private Sub RefreshDTP(ByVal sender As Object, ByVal e As EventArgs)
        Try
            If SecurityGainVariable.bGlobalInProgress = False Then
                BddMod.SetXml_KeyValue(XMLkey_Global_USETimeMinIndex, CInt(d_Cmb_Month2.SelectedValue), STR_PluginNameSecurityGain)
                Call BddMod.Get_DateMinDTP(Tpick2, d_Cmb_Month2.SelectedValue, tpick, SecurityGainVariable.bGlobalInProgress, False)


                SecurityGainSetting.bNeedUpdateModGainGraph = True
                SecurityGainSetting.bNeedUpdateModGainGrid = True

                RefreshSecurityGain(BddMod.RefreshType.LoadXml)
            End If
        Catch ex As Exception
            BddMod.oMsg.ShowDialog(ex.Message + System.Environment.NewLine + ex.StackTrace, STR_PluginNameSecurityGain, MessageBoxButtons.OK, MessageBoxIcon.None)

        End Try


    End Sub


    ''' <summary>
    ''' Handles a change to the max-date combo. Unlike the min path, it passes both combo values to
    ''' Get_DateMaxDTP.
    ''' </summary>
    Private Sub RefreshDateTGV(ByVal sender As Object, ByVal e As EventArgs)
        Try
            If SecurityGainVariable.bGlobalInProgress = False Then
                BddMod.SetXml_KeyValue(XMLkey_Global_USETimeMaxIndex, CInt(d_Cmb_Month.SelectedValue), STR_PluginNameSecurityGain)
                Call BddMod.Get_DateMaxDTP(Tpick2, d_Cmb_Month2.SelectedValue, tpick, d_Cmb_Month.SelectedValue, SecurityGainVariable.bGlobalInProgress, False)

                SecurityGainSetting.bNeedUpdateModGainGraph = True
                SecurityGainSetting.bNeedUpdateModGainGrid = True

                RefreshSecurityGain(BddMod.RefreshType.LoadXml)

            End If
        Catch ex As Exception
            BddMod.oMsg.ShowDialog(ex.Message + System.Environment.NewLine + ex.StackTrace, STR_PluginNameSecurityGain, MessageBoxButtons.OK, MessageBoxIcon.None)

        End Try

    End Sub

    ''' <summary>
    ''' Handles a change to a date picker only while dtpBool is armed. The flag is set so that
    ''' resetting the min combo does not run RefreshDTP and overwrite the chosen date.
    ''' </summary>
    Private Sub SelectValueDTP(ByVal sender As Object, ByVal e As EventArgs)
        Try
            If SecurityGainVariable.bGlobalInProgress = False AndAlso dtpBool Then
                SecurityGainVariable.bGlobalInProgress = True

                ' Compare above zero means Tpick2 is later than tpick, so the lower bound is
                ' clamped; if Tpick2 is three days after tpick, it moves back to tpick's date.
                If DateTime.Compare(Tpick2.Value.Date, tpick.Value.Date) > 0 Then
                    Tpick2.Value = tpick.Value.Date
                End If

                d_Cmb_Month2.SelectedIndex = 0
                d_Cmb_Month2.Refresh()
                ' The flag is cleared before the refresh, so the refresh runs outside the guarded
                ' section.
                SecurityGainVariable.bGlobalInProgress = False
                SecurityGainSetting.bNeedUpdateModGainGraph = True
                SecurityGainSetting.bNeedUpdateModGainGrid = True

                RefreshSecurityGain(BddMod.RefreshType.LoadXml)
                ' dtpBool is cleared only after the refresh succeeds; on an exception it stays
                ' True, so the next picker event tries again.
                dtpBool = False
            End If

        Catch ex As Exception
            SecurityGainVariable.bGlobalInProgress = False
            BddMod.oMsg.ShowDialog(ex.Message + System.Environment.NewLine + ex.StackTrace, STR_PluginNameSecurityGain, MessageBoxButtons.OK, MessageBoxIcon.None)


        End Try
    End Sub
#End Region

#End Region

End Class
