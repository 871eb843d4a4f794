Imports System.IO
Imports GesFineClass.CI
Imports GesFineClass.CI.ClassGraph
Imports GesFineClass.CI.ModEnumerations
Imports GesFineBdd.BddMod
Imports PluginUIInterface

Partial Public Class F_BR
    Inherits Form

    ''' <summary>
    ''' This gates the grid query in Update_BR_Grid. While it is False, the grid panel is
    ''' emptied instead of filled.
    ''' </summary>
    Dim bBR_DateInitialized As Boolean


    Private Sub Btn_BR_Reset_Click(ByVal sender As Object, ByVal e As EventArgs)
        Try
            Dim oObjectFromPlugin As Object
            ' IndexOfSubPlugin is 1 for the grid and 2, 3 or 4 for the period, category-period
            ' and category charts. Values above 1 reset Dt_titreDebut/Dt_titreFin and their combos; 1
            ' resets the graph pickers. Only this branch clears Cb_BudgetSearch and stThirdparty.
            If BRSetting.IndexOfSubPlugin > 1 Then
                Dim iMaxDate As Integer
                Dim iMinDate As Integer = GetXml_KeyInteger(XmlDocReference, "BR_Admin", TAB_NAME)
                iMaxDate = GetXml_KeyInteger(XmlDocReference, "BR_MajKey", TAB_NAME)
                Get_DateMaxDTP(Dt_titreDebut, iMinDate, Dt_titreFin, iMaxDate, BPVariable.bGlobalInProgress, True)
                Cbx_titreRevision.SelectedValue = iMinDate
                Cbx_titreExercice.SelectedValue = iMaxDate
                ' The flag is raised only around clearing Cb_BudgetSearch, so handlers that test it
                ' ignore this change.
                BPVariable.bGlobalInProgress = True
                Cb_BudgetSearch.Text = String.Empty
                Cb_BudgetSearch.SelectedIndex = -1
                BPVariable.bGlobalInProgress = False
                BRSetting.stThirdparty = String.Empty
            Else
                Dim iMaxDate As Integer
                Dim iMinDate As Integer = GetXml_KeyInteger(XmlDocReference, "BR_jobmain", TAB_NAME)
                iMaxDate = GetXml_KeyInteger(XmlDocReference, "BR_jobsupp", TAB_NAME)
                Get_DateMaxDTP(Dt_Debut, iMinDate, Dt_Fin, iMaxDate, BPVariable.bGlobalInProgress, True)
                Cbx_dimension.SelectedValue = iMinDate
                Cbx_typeReal.SelectedValue = iMaxDate
            End If

            ' We update the category selection from treeview
            oObjectFromPlugin = Get_Plugin(CATEGORY_PLUGIN_NAME, False)
            ' Get_Plugin is called with False here. A plugin that is not found is skipped, so
            ' the remaining filters are still reset.
            If Not oObjectFromPlugin Is Nothing Then
                CType(oObjectFromPlugin, IPlugin).ResetData()
            End If
            ' We update the marker selection from treeview
            oObjectFromPlugin = Get_Plugin(MARKER_PLUGIN_NAME, False)
            If Not oObjectFromPlugin Is Nothing Then
                CType(oObjectFromPlugin, IPlugin).ResetData()
            End If
            ' We update the thirdparty selection from treeview
            oObjectFromPlugin = Get_Plugin(THIRDPARTY_PLUGIN_NAME, False)
            If Not oObjectFromPlugin Is Nothing Then
                CType(oObjectFromPlugin, IPlugin).ResetData()
            End If
            ' Set variables to force treeview reinizialisationif needed
            BRSetting.bNeedUpdateModBRGrid = True
            BRSetting.bNeedUpdateModBRGraphPer = True
            BRSetting.bNeedUpdateModBRGraphCatPer = True
            BRSetting.bNeedUpdateModBRGraphCat = True
            ' On affiche le graphique
            Update_BR(RefreshType.ALL)
            ' We send this information to the plugin
            Update_PluginDone(TAB_NAME)
        Catch ex As Exception
            ' Clearing the flag here means a failed reset does not leave the view buttons and
            ' the time-lapse combo ignoring input.
            BPVariable.bGlobalInProgress = False
            oMsg.ShowDialog(ex.Message + Environment.NewLine + ex.StackTrace, TAB_NAME, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    Private Sub Btn_BR_Grid_Click(ByVal sender As Object, ByVal e As EventArgs)
        ' The click is ignored while a view switch, reset or other flagged update is running,
        ' so it starts no second plugin refresh on top of it.
        If BPVariable.bGlobalInProgress Then Return
        ' On lance un refresh avec le mode activé
        Run_SubStaticFromPlugin(Path.Combine(oPlugin.Info.DirectoryPath, FILE_PLUGIN_GRAPH), "Main", TAB_NAME, New Object() {Nothing, True})
        Btn_BR_Grid_Check(True)
    End Sub

    ''' <summary>
    ''' Shows the grid view when Tbn_open is checked. With bUpdateHistory False, only the
    ''' checkboxes, panels and IndexOfSubPlugin change, and no data reload or plugin refresh
    ''' runs. The flag is held for the whole switch and cleared on both exit paths.
    ''' </summary>
    Public Sub Btn_BR_Grid_Check(ByVal bUpdateHistory As Boolean)
        Try
            BPVariable.bGlobalInProgress = True

            If Tbn_open.CheckState = CheckState.Checked Then
                Tbn_plot.CheckState = CheckState.Unchecked
                Tbn_Calc.CheckState = CheckState.Unchecked
                Tbn_Save.CheckState = CheckState.Unchecked
                ' Clear all controls
                Clear_Controls()
                ' We update the export button
                SplitContainer1.Invalidate()
                ' The reset button reads this value to choose which date pickers to reset.
                BRSetting.IndexOfSubPlugin = 1
                If bUpdateHistory Then
                    ' On affiche le graphique
                    Update_BR_Grid(BRSetting.bNeedUpdateModBRGrid)
                    ' We launch refresh command
                    Run_SubStaticFromPlugin(Path.Combine(oPlugin.Info.DirectoryPath, FILE_PLUGIN_GRAPH), "Main", TAB_NAME, New Object() {TAB_NAME, False})
                End If
                ' We available filters
                SplitContName.Visible = True
                ' On cache le splitcontainer
                Graph_BR.Visible = False
            Else
                ' Clicking the active view would uncheck it. Forcing it back to Checked keeps
                ' exactly one view checked at all times, and nothing else is redone.
                Tbn_open.CheckState = CheckState.Checked
            End If

            BPVariable.bGlobalInProgress = False
        Catch ex As Exception
            BPVariable.bGlobalInProgress = False
            oMsg.ShowDialog(ex.Message + Environment.NewLine + ex.StackTrace, TAB_NAME, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    Private Sub Btn_BR_ByPeriod_Click(ByVal sender As Object, ByVal e As EventArgs)
        If BPVariable.bGlobalInProgress Then Return
        ' On lance un refresh avec le mode activé
        Run_SubStaticFromPlugin(Path.Combine(oPlugin.Info.DirectoryPath, FILE_PLUGIN_GRAPH), "Main", TAB_NAME, New Object() {Nothing, True})
        Btn_BR_ByPeriod_Check(True)
    End Sub

    ''' <summary>
    ''' This follows the same pattern as Btn_BR_Grid_Check for the period chart, with index 2.
    ''' </summary>
    Public Sub Btn_BR_ByPeriod_Check(ByVal bUpdateHistory As Boolean)
        Try
            BPVariable.bGlobalInProgress = True

            If Tbn_Save.CheckState = CheckState.Checked Then
                Tbn_open.CheckState = CheckState.Unchecked
                Tbn_plot.CheckState = CheckState.Unchecked
                Tbn_Calc.CheckState = CheckState.Unchecked
                ' Clear all controls
                Clear_Controls()

                ' On réaffiche le TableLayoutPanel correspondant
                PB_BR_Category1.Visible = False
                PB_BR_Category2.Visible = False
                PB_BR_Category3.Visible = False
                PB_BR_Period1.Visible = True
                PB_BR_Period2.Visible = True
                PB_BR_Period3.Visible = True
                PB_BR_Period4.Visible = True
                PB_BR_Period4.Visible = True
                PB_BR_PeriodOnly1.Visible = True
                PB_BR_PeriodOnly2.Visible = True
                ' We update the export button
                SplitContainer1.Invalidate()

                BRSetting.IndexOfSubPlugin = 2
                ' The period view's tab is loaded: its refresh (FormDisplayPer) now queries.
                bTabPerTCLoaded = True
                If bUpdateHistory Then
                    ' On affiche le graphique
                    Update_BR_GraphPer(BRSetting.bNeedUpdateModBRGraphPer)
                    ' On lance un refresh avec le mode activé
                    Run_SubStaticFromPlugin(Path.Combine(oPlugin.Info.DirectoryPath, FILE_PLUGIN_GRAPH), "Main", TAB_NAME, New Object() {TAB_NAME, False})
                End If

                Graph_BR.Visible = True
                SplitContName.Visible = False
                ' When we switch from differents tabs, we revert to off those variables to avoid those filters to file
                BRSetting.bNeedUpdateModBRGraphCatPer = True
                BRSetting.bNeedUpdateModBRGraphCat = True
            Else
                Tbn_Save.CheckState = CheckState.Checked
            End If

            BPVariable.bGlobalInProgress = False
        Catch ex As Exception
            BPVariable.bGlobalInProgress = False
            oMsg.ShowDialog(ex.Message + Environment.NewLine + ex.StackTrace, TAB_NAME, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    Private Sub Btn_BR_ByCategoryPeriod_Click(ByVal sender As Object, ByVal e As EventArgs)
        If BPVariable.bGlobalInProgress Then Return
        ' On lance un refresh avec le mode activé
        Run_SubStaticFromPlugin(Path.Combine(oPlugin.Info.DirectoryPath, FILE_PLUGIN_GRAPH), "Main", TAB_NAME, New Object() {Nothing, True})
        Btn_BR_ByCategoryPeriod_Check(True)
    End Sub

    ''' <summary>
    ''' This follows the same pattern as Btn_BR_Grid_Check for the category-period chart, with
    ''' index 3.
    ''' </summary>
    Public Sub Btn_BR_ByCategoryPeriod_Check(ByVal bUpdateHistory As Boolean)
        Try
            BPVariable.bGlobalInProgress = True

            If Tbn_Calc.CheckState = CheckState.Checked Then
                Tbn_open.CheckState = CheckState.Unchecked
                Tbn_plot.CheckState = CheckState.Unchecked
                Tbn_Save.CheckState = CheckState.Unchecked
                ' Clear all controls
                Clear_Controls()

                ' The category-period view shows the period and category panels but not the
                ' period-only ones.
                PB_BR_PeriodOnly1.Visible = False
                PB_BR_PeriodOnly2.Visible = False

                ' On réaffiche le TableLayoutPanel correspondant
                PB_BR_Period1.Visible = True
                PB_BR_Period2.Visible = True
                PB_BR_Period3.Visible = True
                PB_BR_Period4.Visible = True
                PB_BR_Category1.Visible = True
                PB_BR_Category2.Visible = True
                PB_BR_Category3.Visible = True

                ' We update the export button
                SplitContainer1.Invalidate()

                BRSetting.IndexOfSubPlugin = 3
                If bUpdateHistory Then
                    ' On affiche le graphique
                    Update_BR_GraphCatPer(BRSetting.bNeedUpdateModBRGraphCatPer)
                    ' On lance un refresh avec le mode activé
                    Run_SubStaticFromPlugin(Path.Combine(oPlugin.Info.DirectoryPath, FILE_PLUGIN_GRAPH), "Main", TAB_NAME, New Object() {TAB_NAME, False})
                End If

                Graph_BR.Visible = True
                SplitContName.Visible = False

                ' When we switch from differents tabs, we revert to off those variables to avoid those filters to file
                BRSetting.bNeedUpdateModBRGraphPer = True
                BRSetting.bNeedUpdateModBRGraphCat = True
            Else
                Tbn_Calc.CheckState = CheckState.Checked
            End If

            BPVariable.bGlobalInProgress = False
        Catch ex As Exception
            BPVariable.bGlobalInProgress = False
            oMsg.ShowDialog(ex.Message + Environment.NewLine + ex.StackTrace, TAB_NAME, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    Private Sub Btn_BR_ByCategory_Click(ByVal sender As Object, ByVal e As EventArgs)
        If BPVariable.bGlobalInProgress Then Return
        ' On lance un refresh avec le mode activé
        Run_SubStaticFromPlugin(Path.Combine(oPlugin.Info.DirectoryPath, FILE_PLUGIN_GRAPH), "Main", TAB_NAME, New Object() {Nothing, True})
        Btn_BR_ByCategory_Check(True)
    End Sub

    ''' <summary>
    ''' This follows the same pattern as Btn_BR_Grid_Check for the category chart, with index 4.
    ''' </summary>
    Public Sub Btn_BR_ByCategory_Check(ByVal bUpdateHistory As Boolean)
        Try
            BPVariable.bGlobalInProgress = True

            If Tbn_plot.CheckState = CheckState.Checked Then
                Tbn_open.CheckState = CheckState.Unchecked
                Tbn_Save.CheckState = CheckState.Unchecked
                Tbn_Calc.CheckState = CheckState.Unchecked
                ' Clear all controls
                Clear_Controls()

                ' The category view hides all nine panels.
                PB_BR_Period1.Visible = False
                PB_BR_Period2.Visible = False
                PB_BR_Period3.Visible = False
                PB_BR_Period4.Visible = False
                PB_BR_Category1.Visible = False
                PB_BR_Category2.Visible = False
                PB_BR_Category3.Visible = False
                PB_BR_PeriodOnly1.Visible = False
                PB_BR_PeriodOnly2.Visible = False

                ' We update the export button 
                SplitContainer1.Invalidate()

                BRSetting.IndexOfSubPlugin = 4
                ' The category graph is the view shown: its refresh (DrawRefresh) now queries.
                b_GraphInProgress = True
                If bUpdateHistory Then
                    ' On affiche le graphique
                    Update_BR_GraphCat(BRSetting.bNeedUpdateModBRGraphCat)
                    ' On lance un refresh avec le mode activé
                    Run_SubStaticFromPlugin(Path.Combine(oPlugin.Info.DirectoryPath, FILE_PLUGIN_GRAPH), "Main", TAB_NAME, New Object() {TAB_NAME, False})
                End If

                Graph_BR.Visible = True
                SplitContName.Visible = False

                ' When we switch from differents tabs, we revert to off those variables to avoid those filters to file
                BRSetting.bNeedUpdateModBRGraphPer = True
                BRSetting.bNeedUpdateModBRGraphCatPer = True
            Else
                Tbn_plot.CheckState = CheckState.Checked
            End If

            BPVariable.bGlobalInProgress = False
        Catch ex As Exception
            BPVariable.bGlobalInProgress = False
            oMsg.ShowDialog(ex.Message + Environment.NewLine + ex.StackTrace, TAB_NAME, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    Private Sub Switch_MultiAccount()

        Try
            ' This toggles the mode. Turning it off puts BR_1 in GRAND_PARENT_MODE ticking,
            ' and turning it on puts it in ROOT_MODE.
            If BRSetting.EnableMultiAccount Then
                BRSetting.EnableMultiAccount = False

                CType(Get_Plugin("BR_1", True), IPlugin).ApplyMultiModeTicking(TickingMode.GRAND_PARENT_MODE, Nothing)
            Else
                BRSetting.EnableMultiAccount = True

                CType(Get_Plugin("BR_1", True), IPlugin).ApplyMultiModeTicking(TickingMode.ROOT_MODE, Nothing)
            End If

            ' We update tlv fileds in datarowview
            SyncLock oLock_T_Plugin
                ' Rows.Find needs a primary key on T_Plugin and returns Nothing when no row
                ' has TAB_NAME as its key. The write runs under oLock_T_Plugin, so it is
                ' serialized with any other code taking the same lock.
                Dim dr_drv As DataRow = oDataSetMain.Tables("T_Plugin").Rows.Find(TAB_NAME)
                dr_drv("Plu_PluginZoneMulti") = CType(Get_Plugin(TAB_NAME, True), IPlugin).ReturnPluginSelectToShow()
                ' AcceptChanges marks the row Unchanged, so this edit is not seen as a pending
                ' change by later change tracking.
                dr_drv.AcceptChanges()
            End SyncLock

            ' Set variables to force treeview reinizialisationif needed
            BRSetting.bNeedUpdateModBRGrid = True
            BRSetting.bNeedUpdateModBRGraphPer = True
            BRSetting.bNeedUpdateModBRGraphCatPer = True
            BRSetting.bNeedUpdateModBRGraphCat = True

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message + Environment.NewLine + ex.StackTrace, TAB_NAME, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    Private Sub Cbb_BR_TimeLapse_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs)

        Try
            ' Changes made while bGlobalInProgress is set are neither saved nor refreshed.
            ' Only user changes are stored under BR_PlgTimeTraming and trigger a full refresh.
            If Not BPVariable.bGlobalInProgress Then
                ' Sauvegarde du XML
                SetXml_KeyValue("BR_PlgTimeTraming", Cbb_BR_TimeLapse.SelectedIndex, TAB_NAME)

                ' Set variables to force treeview reinizialisationif needed
                BRSetting.bNeedUpdateModBRGrid = True
                BRSetting.bNeedUpdateModBRGraphPer = True
                BRSetting.bNeedUpdateModBRGraphCatPer = True
                BRSetting.bNeedUpdateModBRGraphCat = True
                ' On affiche le graphique
                Update_BR(RefreshType.ALL)
            End If

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message + Environment.NewLine + ex.StackTrace, TAB_NAME, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Compute periods and set DB datatable accordingly to treeview rights
    ''' </summary>
    Private Sub Update_BR_Grid(ByVal bNeedUpdate As Boolean)
        Try
            ' Serialize IPlugin Object data
            Dim oObjectFromPlugin As Object = Get_Plugin(CATEGORY_PLUGIN_NAME, True)
            ' We retrieve from plugin treeview data
            Dim trvCategory As TreeView = Nothing
            ' De base, on considère que tous les sous-plugins du plugin des catégories sont cochés (on en a besoin pour savoir si on peut ou non désactiver le bouton RAZ - Reset button)
            Dim bAllCategorySelected As Boolean = True
            ' Without the plugin, trvCategory stays Nothing and the flag stays True, so the
            ' category id lookup below is never reached.
            If Not oObjectFromPlugin Is Nothing Then
                ' We retrieve reference of treeview instanciated in plugin assembly
                trvCategory = CType(CType(oObjectFromPlugin, IPlugin).ReturnControlOfItems(), TreeView)
                ' On vérifie que tous les sous-plugins sont cochés
                bAllCategorySelected = Treeview_CtrlAllCheckUnCheck(True, trvCategory.Nodes, SubPluginMode.ROOTCATEGORY_MODE)
            End If
            ' Serialize IPlugin Object data
            oObjectFromPlugin = Get_Plugin(MARKER_PLUGIN_NAME, True)
            ' We retrieve from plugin treeview data
            Dim trvMarker As TreeView = Nothing
            ' De base, on considère que tous les sous-plugins du plugin des marqueurs sont cochés (on en a besoin pour savoir si on peut ou non désactiver le bouton RAZ - Reset button)
            Dim bAllMarkerSelected As Boolean = True
            If Not oObjectFromPlugin Is Nothing Then
                ' We retrieve reference of treeview instanciated in plugin assembly
                trvMarker = CType(CType(oObjectFromPlugin, IPlugin).ReturnControlOfItems(), TreeView)
                ' On vérifie que tous les sous-plugins sont cochés
                bAllMarkerSelected = Treeview_CtrlAllCheckUnCheck(True, trvMarker.Nodes, SubPluginMode.ROOTMARKER_MODE)
            End If
            ' Serialize IPlugin Object data
            oObjectFromPlugin = Get_Plugin(THIRDPARTY_PLUGIN_NAME, True)
            ' We retrieve from plugin treeview data
            Dim trvThirdparty As TreeView = Nothing
            ' De base, on considère que tous les sous-plugins du plugin des tiers sont cochés (on en a besoin pour savoir si on peut ou non désactiver le bouton RAZ - Reset button)
            Dim bAllThirdpartySelected As Boolean = True
            If Not oObjectFromPlugin Is Nothing Then
                ' We retrieve reference of treeview instanciated in plugin assembly
                trvThirdparty = CType(CType(oObjectFromPlugin, IPlugin).ReturnControlOfItems(), TreeView)
                ' On vérifie que tous les sous-plugins sont cochés
                bAllThirdpartySelected = Treeview_CtrlAllCheckUnCheck(True, trvThirdparty.Nodes, SubPluginMode.ROOTTHIRDPARTY_MODE)
            End If

            ' The reset checkbox visibility follows the combined "all selected" flags of the
            ' marker, category and third-party trees. A tree whose plugin is missing counts as
            ' all selected.
            Dim bResetButtonEnabled As Boolean = Get_BooleanReverse(Get_BooleanOrFalse(Get_BooleanOrFalse(bAllMarkerSelected, bAllCategorySelected), bAllThirdpartySelected))

            If bResetButtonEnabled Then
                ToolStripButton1.Visible = True
            Else
                ToolStripButton1.Visible = False
            End If

            ' Without a pending update, only the range-date refresh runs and the grid keeps
            ' its current data.
            If bNeedUpdate Then

                ' On met à jour la procedure stockée périodes
                Run_SubStaticFromPlugin(Path.Combine(oPlugin.Info.DirectoryPath, FILE_PLUGIN_GRAPH), "Main", MOD_PERIOD_NAME, New Object() {oRM.GetString("StoredPeriodName"), True})

                ' By default, we don't allow to display groupby because MULTIACCOUNT mod isn't activated
                Dim bEnableMultiAccount As Boolean = False
                ' Test si le mode Multipackage est actif
                Dim sForcageMulti As String = Nothing
                Dim oCheckedItem As Object = CType(Get_Plugin("BR_1", True), IPlugin).ReturnCheckedItem(sForcageMulti)

                If Not oCheckedItem Is Nothing Then
                    ' Mod MultiAccount is activated
                    bEnableMultiAccount = True
                End If

                ' the multi account mod is activate 
                If bBR_DateInitialized AndAlso bEnableMultiAccount Then
                    Dim dDateStartByClosingDate As Date = Nothing
                    Dim dDateEndByClosingDate As Date = Nothing
                    Get_DateForPeriodDisplay(dDateStartByClosingDate, dDateEndByClosingDate)
                    ' We check date values
                    Dim iMin As Integer = CInt(Run_FunctionStaticFromPlugin(Path.Combine(Path.Combine(oPlugin.Info.DirectoryPath, FILE_SUBPLUGIN), SUBPLUGIN_GEN), "REPORT_MULTI__DATE_ADMIN", "Get_AdminDateInt", Nothing)) ' BR_Admin by default
                    Dim iMax As Integer = GetXml_KeyInteger(XmlDocReference, "BR_MajKey", String.Empty)

                    Dim sCategoryType As String
                    ' The suffix is appended directly to column names. With index 0,
                    ' "Seg_SousSegmentPointer" + sCategoryType gives
                    ' "Seg_SousSegmentPointerBR_jobmain". Any index other than 0 selects
                    ' "BR_jobsupp".
                    If Cbb_BR_TimeLapse.SelectedIndex = 0 Then
                        sCategoryType = "BR_jobmain"
                    Else
                        sCategoryType = "BR_jobsupp"
                    End If

                    Dim sCategoryWhere As String = String.Empty
                    Dim sCategoryFilter As String = String.Empty
                    ' These clauses are built only when some categories are unchecked. With
                    ' all categories checked, or no category plugin, both strings stay empty
                    ' and the queries get no category clause.
                    If Not bAllCategorySelected Then
                        Dim sIdCategoryWhere As String = Get_IdCategoryEnabled(trvCategory, Nothing, True)

                        ' We add in the final request a filter from all category selected
                        sCategoryWhere = "AND (Seg_SousSegmentPointer" + sCategoryType + " IN (" + sIdCategoryWhere + "))"
                        sCategoryFilter = "AND (Seg_SousSegmentPointer" + sCategoryType + " IN (" + sIdCategoryWhere + "))"

                    End If

                    Dim sMarkerWhere As String = Get_Marker_StringWhereDateFilter(trvMarker, iMin, iMax, dDateStartByClosingDate, dDateEndByClosingDate, sCategoryType, bAllMarkerSelected)

                    Dim sThirdpartyWhere = Get_ThirdParty_StringWhere(trvThirdparty, bAllThirdpartySelected)
                    ' Every "AND " in the third-party clause is rewritten to "AND
                    ' (Seg_ThirdpartyPointer", so that clause must contain "AND " only where
                    ' this column prefix belongs. The rewritten text is appended to both
                    ' halves of the query below.
                    sThirdpartyWhere = sThirdpartyWhere.Replace("AND ", "AND (Seg_ThirdpartyPointer")

                    ' We store in database all transactions accordingly to date and committed filters
                    Dim sQuery As String

                    ' Two SELECTs are joined by UNION ALL, so rows from both parts are kept,
                    ' duplicates included, and then sorted together by GroupBy_Key. The
                    ' version bounds iMin..iMax and the date range are inclusive, and both
                    ' parts get the same marker and third-party clauses.
                    sQuery = "SELECT IIf(Seg_SousSegmentPointer" + sCategoryType + _
                             " IS NULL,Seg_ThirdpartyPointer,Seg_SousSegmentPointer" + sCategoryType + _
                             ") AS GroupBy_Key,SUM(Tra_Montant) AS GroupBy_Montant_KEUR FROM (Transactions LEFT JOIN Compte ON Tra_CompteKey = Cpt_CompteKey) WHERE (Tra_VersionFile <= " + CStr(iMax) + _
                             ") AND (Tra_VersionFile >= " + CStr(iMin) + _
                             ") AND (Seg_ModeConsoView=" + Get_BoolToSQL(True) + _
                             ") AND (Seg_SousSegmentPointer" + sCategoryType + _
                             " IS NOT NULL) AND (Tra_DateStat >= " + FormatDate_DateToBdd(dDateStartByClosingDate) + _
                             ") AND (Seg_CategoryPointer" + sCategoryType + _
                             " IS NOT NULL) AND (Tra_DateStat <= " + FormatDate_DateToBdd(dDateEndByClosingDate) + _
                             ") " + sCategoryWhere + sMarkerWhere + sThirdpartyWhere + _
                             " GROUP BY Seg_ThirdpartyPointer,Seg_SousSegmentPointer" + sCategoryType + _
                             " UNION ALL SELECT Seg_ThirdpartyPointer AS GroupBy_Key,SUM(Tra_Montant) AS GroupBy_Montant_KEUR FROM (Transactions LEFT JOIN Compte ON Tra_CompteKey = Cpt_CompteKey) WHERE (Tra_VersionFile <= " + CStr(iMax) + _
                             ") AND (Tra_VersionFile >= " + CStr(iMin) + _
                             ") AND (Seg_ModeConsoView=" + Get_BoolToSQL(True) + _
                             ") AND (Seg_SousSegmentPointer" + sCategoryType + _
                             " IS NOT NULL) AND (Tra_DateStat >= " + FormatDate_DateToBdd(dDateStartByClosingDate) + _
                             ") AND (Seg_CategoryPointer" + sCategoryType + _
                             " IS NOT NULL) AND (Tra_DateStat <= " + FormatDate_DateToBdd(dDateEndByClosingDate) + _
                             ") AND (Seg_ThirdpartyPointer IS NOT NULL) " + sCategoryFilter + sMarkerWhere + sThirdpartyWhere + _
                             " GROUP BY Seg_ThirdpartyPointer, Seg_SousSegmentPointer" + sCategoryType + _
                             " ORDER BY GroupBy_Key"

                    LoadTableBddInTableDts(TABLE_GRAPH_MODBR_1_CAT_N0, sQuery, oConnection, oDataSetMain, Nothing)

                    ' We fill the grid with the last DataTable instanciated
                    f_BR_BuildGridMain(trvCategory, bBR_DateInitialized, BRSetting.iYear, dDateStartByClosingDate, dDateEndByClosingDate)
                Else
                    ' Because dates period are not available, we clear the container
                    If SplitContName.Panel2.Controls.Count > 0 Then
                        SplitContName.Panel2.Controls.Clear()
                    End If
                End If

                ' We set variable to send as parameter to know if date is updated at sub plugin level
                Dim stDateMinFormated As String = String.Empty
                Dim stDateMaxFormated As String = String.Empty

                ' On met à jour les période utilisées dans la requete SQL
                Run_SubStaticFromPlugin(Path.Combine(oPlugin.Info.DirectoryPath, FILE_PLUGIN_GRAPH), "Main", MOD_PERIOD_NAME, New Object() {MOD_PERIOD_NAME_RANGE_DATE, stDateMinFormated, stDateMaxFormated})

                ' On met à jour les périodes correspondant au découpage dans le graphique
                Run_SubStaticFromPlugin(Path.Combine(oPlugin.Info.DirectoryPath, FILE_PLUGIN_GRAPH), "Main", MOD_PERIOD_NAME, New Object() {True})

                ' Set variables to force treeview reinizialisationif needed
                BRSetting.bNeedUpdateModBRGrid = False
            Else
                Run_SubStaticFromPlugin(Path.Combine(oPlugin.Info.DirectoryPath, FILE_PLUGIN_GRAPH), "Main", MOD_PERIOD_NAME, New Object() {MOD_PERIOD_NAME_RANGE_DATE})
            End If
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message + Environment.NewLine + ex.StackTrace, TAB_NAME, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

End Class
