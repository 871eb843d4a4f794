' Toolbar and menu actions for the budget provision form. OpenBudgetEditor either opens the
' provision input form as an MDI child or brings an already open plugin window to the front.
' GenerateProvisions sums actual transactions per month and category over the elapsed part of the
' budget year, compares them with the stored provision rows, and sends UPDATE, DELETE and INSERT
' statements in batches. It then sets the grid and graph refresh flags and reloads the view. The
' other handlers store combo and column choices in the XML settings, delete the current budget, or
' route button and menu clicks to these shared methods.
Imports System.IO
Imports System.Globalization
Imports System.Data.SQLite
Imports System.Reflection
Imports System.Text
Imports AdvancedDataGridView
Imports ZedGraph
Imports GesFineClass
Imports GesFineBdd
Imports GesFineBdd.BddMod
Imports PluginUIInterface

Partial Public Class BudgetProvisionForm
    Inherits Form

    Private Sub OpenBudgetEditor()
        Try

            ' An iIdBudget of zero or less means no budget is selected, so only the information
            ' message below is shown.
            If _budgetHolder.iIdBudget > 0 Then

                ' Asks the database plugin, loaded from its file by reflection, for the id of a
                ' plugin looked up by a resource name. A null or zero IntPtr result means no such
                ' window is open.
                Dim iIdPluginDb As Object = Run_FunctionStaticFromPlugin(Path.Combine(oPlugin.Info.DirectoryPath,
                                                                                      A_FileNameBdd),
                                                                                      A_NamespacePluginBdd,
                                                                                      "Get_PluginId_ByName",
                                                                                      New Object() {oRM.GetString("49")})
                ' The condition reads "result is Nothing, or result equals IntPtr.Zero", because
                ' Not binds after the <> comparison.
                If iIdPluginDb Is Nothing OrElse Not CType(iIdPluginDb, IntPtr) <> IntPtr.Zero Then

                    Dim oF_Importation As New BudgetProvInputForm
                    Dim oType As Type = oF_Importation.GetType()
                    ' IsMdiChild is not public, so it is set through reflection on the new
                    ' instance before Open is called.
                    Dim aPropertyInfoMdiChild As PropertyInfo = oType.GetProperty("IsMdiChild", BindingFlags.NonPublic Or BindingFlags.Instance)
                    aPropertyInfoMdiChild.SetValue(oF_Importation, True, Nothing)
                    oF_Importation.oHandleParent = Me.Handle
                    oF_Importation.Open(Me, _budgetHolder)

                Else

                    ' When the plugin id is known, FindPluginOpen returns its open form, or
                    ' Nothing. Only a form that is found is selected, so nothing happens
                    ' otherwise.
                    Dim oF_Details As Object = Run_FunctionStaticFromPlugin(Path.Combine(oPlugin.Info.DirectoryPath,
                                                                                              A_FileNameBdd),
                                                                                              A_NamespacePluginBdd,
                                                                                              "FindPluginOpen",
                                                                                              New Object() {CType(iIdPluginDb, IntPtr)})
                    If Not oF_Details Is Nothing Then
                        CType(oF_Details, Form).Select()
                    End If

                End If

            Else

                oMsg.ShowDialog(oRM.GetString("45"), oRM.GetString("4"), MessageBoxButtons.OK, MessageBoxIcon.Information)

            End If

        Catch ex As Exception
            ' Every handler in this file reports an exception this way, with its message and stack
            ' trace, and does not rethrow.
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, A_NamespacePluginBdd, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try

    End Sub

    Private Sub GenerateProvisions()
        Try

            If _budgetHolder.iIdBudget > 0 Then

                ' Button2 (No) is the default, so pressing Enter does not start the regeneration.
                If oMsg.ShowDialog(oRM.GetString("46"),
                                       oRM.GetString("4"),
                                       MessageBoxButtons.YesNo,
                                       MessageBoxIcon.Warning,
                                       MessageBoxDefaultButton.Button2) = DialogResult.Yes Then

                    ' Processes pending window messages so the closed confirmation dialog is
                    ' repainted before the long work starts.
                    Application.DoEvents()

                    Run_SubStaticFromPlugin(Path.Combine(oPlugin.Info.DirectoryPath,
                                                         A_FileNameBdd),
                                            A_NamespacePluginBdd,
                                            "Update_PluginTables",
                                            New Object() {oRM.GetString("47"),
                                                          True})

                    'Récupération de la période à travailler
                    Dim dDateBegin As Date
                    Dim dDateEnd As Date
                    ' Always the first day of the current month, so the current month's own
                    ' transactions fall after the end bound when the budget year is the current
                    ' year.
                    Dim dDateToday As Date = New Date(Date.Today.Year, Date.Today.Month, 1)
                    Select Case dDateToday.Year

                        ' The budget year is over, so the whole year is rebuilt. The end bound is
                        ' January 1 of the following year, and the month range runs to December.
                        Case Is > _budgetHolder.iYear
                            'Budget réalisé, prolongation imposée par l'utilisateur
                            dDateBegin = New Date(_budgetHolder.iYear, 1, 1)
                            dDateEnd = New Date(_budgetHolder.iYear, 1, 1).AddYears(1)

                        ' Worked example: if today is in month 3 of the budget year, dDateEnd is
                        ' the first day of month 3 and the month range below runs from 1 to 3.
                        Case _budgetHolder.iYear
                            'Budget en cours de réalisation
                            dDateBegin = New Date(_budgetHolder.iYear, 1, 1)
                            dDateEnd = dDateToday

                        ' A future budget has no actual figures yet, so both bounds stay at Date's
                        ' default value and the block below is skipped.
                        Case Is < _budgetHolder.iYear
                            'Budget provisionnel
                            dDateBegin = Nothing
                            dDateEnd = Nothing

                    End Select

                    'Récupération de la table transaction prov
                    If dDateBegin <> Nothing Then

                        ' Loads this budget's stored provision rows for months dDateBegin.Month
                        ' through either 12 (past year) or dDateEnd.Month (current year). The rows
                        ' go into the dataset under the TN_BPHolder table name.
                        Dim stSQL As String = "SELECT * FROM " & TN_BPTransaction &
                                              " WHERE " & FN_BPHolerId & "=" & _budgetHolder.iIdBudget &
                                              " AND " & FN_Month & " BETWEEN " & dDateBegin.Month & " AND " & If(dDateEnd.Year > _budgetHolder.iYear, 12, dDateEnd.Month) & A_ExecSQLGrp
                        LoadTableBddInTableDts(TN_BPHolder,
                                               stSQL,
                                               oConnection,
                                               oDataSetMain,
                                               Nothing)
                        ' With no stored provision rows, nothing is compared or inserted for this
                        ' budget.
                        If oDataSetMain.Tables(TN_BPHolder).Rows.Count > 0 Then

                            Dim bSubCat As Boolean
                            ' The sub-category flag of the first provision row decides the query
                            ' shape for the whole run and is copied onto every inserted row.
                            If oDataSetMain.Tables(TN_BPHolder).Rows(0).Item(FN_SubCatAccount) Then
                                bSubCat = True
                            Else
                                bSubCat = False
                            End If

                            Dim stTN_Cat As String
                            ' The CB_BP_DateReference index, which OnSynthesisModeChanged also
                            ' persists, chooses which table's FN_DateTransaction column bounds the
                            ' period and groups the sums.
                            If CB_BP_DateReference.SelectedIndex = 0 Then
                                stTN_Cat = TN_AccountCat
                            Else
                                stTN_Cat = TN_AccountSub
                            End If

                            ' Sub-accounts whose FN_BPType equals this stored id go to the first
                            ' half of the union below, and all others go to the second.
                            Dim iIdBP As Integer = GetXml_KeyInteger(XmlDocReference,
                                                                     A_NodeXmlBP,
                                                                     String.Empty)
                            If bSubCat Then

                                ' Two sums joined by UNION ALL, each grouped by month date and
                                ' category. The first half builds the date from the budget year
                                ' and the transaction's FN_Month, zero-padded by substr('0' || m,
                                ' -2): month 7 gives Y-07-01 and month 12 gives Y-12-01. The
                                ' second half takes the first of the month from the transaction
                                ' date with strftime. Both halves filter on holder, account list
                                ' and the date window.
                                stSQL = "SELECT '" & _budgetHolder.iYear &
                                        "-' || substr('0' || " & TN_Transaction & "." & FN_Month & ", -2) || '-01' AS " & FN_Date & ", " & stTN_Cat &
                                        "." & FN_AccCatId & " AS " & FN_AccCatId & ", SUM(" & TN_Transaction & "." & FN_Amount & ") AS " & FN_Amount &
                                        " FROM " & TN_Transaction &
                                        " INNER JOIN " & TN_AccountSub & " ON " & TN_AccountSub & "." & FN_AccSubId & " = " & TN_Transaction & "." & FN_AccSubId &
                                        " INNER JOIN " & TN_AccountCat &
                                        " ON " & TN_AccountCat & "." & FN_AccCatId & " = " & TN_AccountSub & "." & FN_AccCatId &
                                        " WHERE " & TN_AccountSub & "." & FN_BPType & " = " & iIdBP &
                                        " AND " & TN_AccountSub & "." & FN_HolderId & " = " & _budgetHolder.iIdHolder &
                                        " AND " & TN_Transaction & "." & FN_AccountId & " IN (" & _budgetHolder.stListAccount &
                                        ") AND " & TN_AccountCat & "." & FN_AccCatId & " > 0 AND " & stTN_Cat &
                                        "." & FN_DateTransaction & " >= '" & FormatDate_DateToBdd(dDateBegin) &
                                        "' AND " & stTN_Cat &
                                        "." & FN_DateTransaction & " <= '" & FormatDate_DateToBdd(dDateEnd) &
                                        "' GROUP BY " & FN_Date & ", " & stTN_Cat &
                                        "." & FN_AccCatId &
                                        " UNION ALL SELECT strftime('%Y-%m-01', " & TN_Transaction & "." & FN_DateTransaction & ") AS " & FN_Date & ", " & TN_AccountCat & "." & FN_AccCatId & " AS " & FN_AccCatId & ", SUM(" & TN_Transaction & "." & FN_Amount & ") AS " & FN_Amount &
                                        " FROM " & TN_Transaction &
                                        " INNER JOIN " & TN_AccountSub & " ON " & TN_AccountSub & "." & FN_AccSubId & " = " & TN_Transaction & "." & FN_AccSubId &
                                        " INNER JOIN " & TN_AccountCat &
                                        " ON " & TN_AccountCat & "." & FN_AccCatId & " = " & TN_AccountSub & "." & FN_AccCatId &
                                        " WHERE " & TN_AccountSub & "." & FN_BPType & " <> " & iIdBP &
                                        " AND " & TN_AccountSub & "." & FN_HolderId & " = " & _budgetHolder.iIdHolder &
                                        " AND " & TN_Transaction & "." & FN_AccountId & " IN (" & _budgetHolder.stListAccount &
                                        ") AND " & stTN_Cat &
                                        "." & FN_DateTransaction & " >= '" & FormatDate_DateToBdd(dDateBegin) &
                                        "' AND " & stTN_Cat &
                                        "." & FN_DateTransaction & " <= '" & FormatDate_DateToBdd(dDateEnd) &
                                        "' GROUP BY " & FN_Date & ", " & stTN_Cat &
                                        "." & FN_AccCatId & " ORDER BY " & FN_Date & ", " & FN_AccCatId

                            Else

                                ' Same two-part union as above, but without the join to
                                ' TN_AccountCat, so each half reads the category id from the
                                ' tables it joins.
                                stSQL = "SELECT '" & _budgetHolder.iYear &
                                        "-' || substr('0' || " & TN_Transaction & "." & FN_Month & ", -2) || '-01' AS " & FN_Date & ", " & stTN_Cat &
                                        "." & FN_AccCatId & " AS " & FN_AccCatId & ", SUM(" & TN_Transaction & "." & FN_Amount & ") AS " & FN_Amount &
                                        " FROM " & TN_Transaction &
                                        " INNER JOIN " & stTN_Cat &
                                        " ON " & TN_AccountSub & "." & FN_AccSubId & " = " & TN_Transaction & "." & FN_AccSubId &
                                        " WHERE " & TN_AccountSub & "." & FN_BPType & " = " & iIdBP &
                                        " AND " & TN_AccountSub & "." & FN_HolderId & " = " & _budgetHolder.iIdHolder &
                                        " AND " & TN_Transaction & "." & FN_AccountId & " IN (" & _budgetHolder.stListAccount &
                                        ") AND " & TN_AccountSub & "." & FN_AccCatId & " > 0 AND " & stTN_Cat &
                                        "." & FN_DateTransaction & " >= '" & FormatDate_DateToBdd(dDateBegin) &
                                        "' AND " & stTN_Cat &
                                        "." & FN_DateTransaction & " <= '" & FormatDate_DateToBdd(dDateEnd) &
                                        "' GROUP BY " & FN_Date & ", " & TN_AccountSub & "." & FN_AccCatId & " UNION ALL SELECT strftime('%Y-%m-01', " & TN_Transaction & "." & FN_DateTransaction & ") AS " & FN_Date & ", " & stTN_Cat &
                                        "." & FN_AccCatId & " AS " & FN_AccCatId & ", SUM(" & TN_Transaction & "." & FN_Amount & ") AS " & FN_Amount &
                                        " FROM " & TN_Transaction &
                                        " INNER JOIN " & TN_AccountSub & " ON " & TN_AccountSub & "." & FN_AccSubId & " = " & TN_Transaction & "." & FN_AccSubId &
                                        " WHERE " & TN_AccountSub & "." & FN_BPType & " <> " & iIdBP &
                                        " AND " & TN_AccountSub & "." & FN_HolderId & " = " & _budgetHolder.iIdHolder &
                                        " AND " & TN_Transaction & "." & FN_AccountId & " IN (" & _budgetHolder.stListAccount &
                                        ") AND " & stTN_Cat &
                                        "." & FN_DateTransaction & " >= '" & FormatDate_DateToBdd(dDateBegin) &
                                        "' AND " & stTN_Cat &
                                        "." & FN_DateTransaction & " <= '" & FormatDate_DateToBdd(dDateEnd) &
                                        "' GROUP BY " & FN_Date & ", " & stTN_Cat &
                                        "." & FN_AccCatId & " ORDER BY " & FN_Date & ", " & FN_AccCatId

                            End If

                            ' The actual monthly sums land in TN_BPTransactionExec, one row per
                            ' date and category.
                            LoadTableBddInTableDts(TN_BPTransactionExec,
                                                   stSQL,
                                                   oConnection,
                                                   oDataSetMain,
                                                   Nothing)
                            ' The composite key (date, category id) is what Rows.Find below needs.
                            ' If the query returns two rows with the same pair, setting the key
                            ' throws and the catch reports it.
                            oDataSetMain.Tables(TN_BPTransactionExec).PrimaryKey = New DataColumn() {oDataSetMain.Tables(TN_BPTransactionExec).Columns(FN_Date),
                                                                                                     oDataSetMain.Tables(TN_BPTransactionExec).Columns(FN_AccCatId)}

                            Dim stExecSQL As String = String.Empty
                            Dim oStringBuilderExec As New StringBuilder()
                            Dim iCount As Integer = 0
                            Dim dcAmount As Decimal

                            For Each oRowPrev As DataRow In oDataSetMain.Tables(TN_BPHolder).Rows

                                ' Rebuilds the key for this provision row as the first day of its
                                ' month in the budget year. The lookup only matches when this text
                                ' and the category id string equal the FN_Date and FN_AccCatId
                                ' values the query returned.
                                Dim oRowExec As DataRow = oDataSetMain.Tables(TN_BPTransactionExec).Rows.Find(New Object() {FormatDate_DateToBdd(New Date(_budgetHolder.iYear, oRowPrev.Item(FN_Month), 1)), oRowPrev.Item(FN_AccCatId).ToString})
                                If Not oRowExec Is Nothing Then

                                    ' Rounds to A_NbDecimalMax places before comparing, so small
                                    ' differences beyond that precision do not trigger an UPDATE.
                                    dcAmount = Math.Round(CDec(oRowExec.Item(FN_Amount)), A_NbDecimalMax)

                                    ' Delete followed by AcceptChanges removes the row from the
                                    ' table, not just marks it. Matched rows therefore never reach
                                    ' the insert loop below, whether or not they were updated.
                                    If dcAmount = CDec(oRowPrev.Item(FN_Amount)) Then
                                        'Suppresion de la ligne
                                        oRowExec.Delete()
                                        oRowExec.AcceptChanges()
                                    Else

                                        oStringBuilderExec.Append("UPDATE " & TN_BPTransaction &
                                                            " SET " & FN_Amount & "=" & dcAmount.ToString(CultureInfo.InvariantCulture) &
                                                            " WHERE " & FN_BPId & "=" & oRowPrev.Item(FN_BPId).ToString & A_ExecSQLGrp)
                                        oStringBuilderExec.AppendLine()
                                        'Remove in dataset
                                        oRowExec.Delete()
                                        oRowExec.AcceptChanges()
                                        iCount += 1

                                    End If

                                Else

                                    ' A provision month and category with no actual sum in the
                                    ' period is deleted from the stored provisions.
                                    oStringBuilderExec.Append("DELETE FROM " & TN_BPTransaction &
                                                              " WHERE " & FN_BPId & "=" & oRowPrev.Item(FN_BPId).ToString & A_ExecSQLGrp)
                                    oStringBuilderExec.AppendLine()
                                    iCount += 1

                                End If

                                ' Statements are flushed on the 201st queued statement. The
                                ' builder and counter are then reset so the next batch starts
                                ' empty.
                                If iCount > 200 Then

                                    stExecSQL = oStringBuilderExec.ToString
                                    ExecuteSQLNonQuery(stExecSQL, oConnection, True, True, False, Nothing, String.Empty)
                                    iCount = 0
                                    stExecSQL = String.Empty
                                    oStringBuilderExec = New StringBuilder()

                                End If

                            Next

                            ' Every field is reassigned on each pass, so no value from the
                            ' previous row leaks into the next statement.
                            Dim oTransaction As BPTransaction
                            ' Rows left in TN_BPTransactionExec are the actual sums with no
                            ' matching provision row, and each becomes an insert statement from
                            ' Add_TransactionBudgetProv.
                            For Each oRowExec As DataRow In oDataSetMain.Tables(TN_BPTransactionExec).Rows
                                oTransaction.iIdBudget = _budgetHolder.iIdBudget
                                oTransaction.iIdHolder = _budgetHolder.iIdHolder
                                oTransaction.iMonth = CDate(oRowExec.Item(FN_Date)).Month
                                oTransaction.dcAmount = Math.Round(CDec(oRowExec.Item(FN_Amount)), A_NbDecimalMax)
                                oTransaction.iIdCat = oRowExec.Item(FN_AccCatId)
                                oTransaction.bSubCat = bSubCat
                                oTransaction.stNoteDecrypted = String.Empty
                                oStringBuilderExec.Append(Add_TransactionBudgetProv(oTransaction, False))
                                oStringBuilderExec.AppendLine()
                                ' iCount still includes updates and deletes queued since the last
                                ' flush, so they run in the same final execution. Inserts are not
                                ' split into 200-statement batches.
                                iCount += 1
                            Next

                            If iCount > 0 Then
                                stExecSQL = oStringBuilderExec.ToString
                                ExecuteSQLNonQuery(stExecSQL, oConnection, True, True, False, Nothing, String.Empty)
                            End If

                            ' Both working tables are dropped, so the next run loads into a
                            ' dataset without this run's rows.
                            oDataSetMain.Tables.Remove(TN_BPHolder)
                            oDataSetMain.Tables.Remove(TN_BPTransactionExec)

                            ' Setting both refresh flags before LoadMain makes the grid and the
                            ' graph rebuild from the new provision data.
                            bNeedUpdateModBPGrid = True
                            bNeedUpdateModBPGraph = True

                            Update_PluginTables("52", False, MultiOrSingleMode.Multi)
                            LoadMain(RefreshType.RefreshData)

                            Update_PluginDone(A_NamespacePluginBdd)

                        End If

                    End If

                    ' Clears the busy state after any Yes answer, including when the period was in
                    ' the future or no provision rows were found.
                    Run_SubStaticFromPlugin(Path.Combine(oPlugin.Info.DirectoryPath,
                                                         A_FileNameBdd),
                                            A_NamespacePluginBdd,
                                            "Set_PluginBusy",
                                            New Object() {False})

                End If

            Else

                ' Same no-budget message as in OpenBudgetEditor.
                oMsg.ShowDialog(oRM.GetString("45"), oRM.GetString("4"), MessageBoxButtons.OK, MessageBoxIcon.Information)

            End If

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, A_NamespacePluginBdd, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try

    End Sub

    Private Sub CollapseTree()
        ' The guard skips the call when MainPanel has no grid yet. Otherwise its first control is
        ' collapsed by one level.
        If MainPanel.Controls.Count > 0 Then
            TreeGridView_Collapse1Level(MainPanel.Controls.Item(0), 4)
        End If
    End Sub

    Private Sub ExpandTree()
        ' Mirrors CollapseTree, expanding the same first control by one level.
        If MainPanel.Controls.Count > 0 Then
            TreeGridView_Expand1Level(MainPanel.Controls.Item(0), 4)
        End If
    End Sub

    ''' <summary>
    ''' Each toolbar handler below and its matching menu handler call the same shared method, so a
    ''' change to one action affects both entry points.
    ''' </summary>
    Private Sub OnAddButtonClick(ByVal sender As Object, ByVal e As System.EventArgs)
        AddProvision()
    End Sub

    Private Sub OnModifyButtonClick(ByVal sender As Object, ByVal e As System.EventArgs)
        ModifyProvision()
    End Sub

    Private Sub OnEditorButtonClick(ByVal sender As Object, ByVal e As System.EventArgs)
        OpenBudgetEditor()
    End Sub

    Private Sub OnGenerateButtonClick(ByVal sender As Object, ByVal e As System.EventArgs)
        GenerateProvisions()
    End Sub

    Private Sub OnCollapseButtonClick(ByVal sender As Object, ByVal e As System.EventArgs)
        CollapseTree()
    End Sub

    Private Sub OnExpandButtonClick(ByVal sender As Object, ByVal e As System.EventArgs)
        ExpandTree()
    End Sub

    Private Sub OnBudgetSelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            ' Returns at once while bGlobalInProgress is set, so changes to the combo made during
            ' a load do not trigger a reload.
            If bGlobalInProgress Then Exit Sub
            ' Stores the selected budget in BPSetting.iBP before reloading the XML settings and
            ' budget data, then marks grid and graph for rebuild and refreshes.
            BPSetting.iBP = CB_BP_Budget.ComboBox.SelectedValue
            Run_SubStaticFromPlugin(Path.Combine(oPlugin.Info.DirectoryPath,
                                                 A_FileNameBdd),
                                    A_NamespacePluginBdd,
                                    "SetXmlInMemoryFromAttribute",
                                    Nothing)
            LoadBudgetData()
            bNeedUpdateModBPGrid = True
            bNeedUpdateModBPGraph = True
            LoadMain(RefreshType.RefreshData)
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, A_NamespacePluginBdd, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    Private Sub OnViewModeChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            If bGlobalInProgress Then Exit Sub
            ' The grouping combo index is saved under A_NodeXmlYear. Only the grid is rebuilt, and
            ' only when one is present, without setting the refresh flags or calling LoadMain.
            SetXml_KeyValue(A_NodeXmlYear, CB_BP_GroupingBy.SelectedIndex, A_NamespacePluginBdd)
            If MainPanel.Controls.Count > 0 Then
                ' When the plugin is not loaded, Nothing is passed to BuildBudgetGrid instead of
                ' its TreeView.
                Dim mPlugin As Object = Get_Plugin(A_NamespacePluginBp, True)
                Dim oPluginTmp As TreeView = Nothing
                If Not mPlugin Is Nothing Then
                    oPluginTmp = CType(CType(mPlugin, PluginUIInterface.IPlugin).ReturnControlOfItems, TreeView)
                End If
                BuildBudgetGrid(oPluginTmp, _budgetHolder.iYear)
            End If
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, A_NamespacePluginBdd, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    Private Sub OnSynthesisModeChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            If bGlobalInProgress Then Exit Sub
            ' Persists the same combo index that GenerateProvisions reads to pick the category
            ' table, then forces a full grid and graph refresh.
            SetXml_KeyValue(A_NodeXmlBPCat, CB_BP_DateReference.SelectedIndex, A_NamespacePluginBdd)
            bNeedUpdateModBPGrid = True
            bNeedUpdateModBPGraph = True
            LoadMain(RefreshType.RefreshData)
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, A_NamespacePluginBdd, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Menu entries route to the same methods as the toolbar buttons above.
    ''' </summary>
    Private Sub OnAddMenuClick(ByVal sender As Object, ByVal e As System.EventArgs)
        AddProvision()
    End Sub

    Private Sub OnModifyMenuClick(ByVal sender As Object, ByVal e As System.EventArgs)
        ModifyProvision()
    End Sub

    Private Sub OnOpenEditorClick(ByVal sender As Object, ByVal e As System.EventArgs)
        OpenBudgetEditor()
    End Sub

    Private Sub OnGenerateClick(ByVal sender As Object, ByVal e As System.EventArgs)
        GenerateProvisions()
    End Sub

    Private Sub OnCollapseClick(ByVal sender As Object, ByVal e As System.EventArgs)
        CollapseTree()
    End Sub

    Private Sub OnExpandClick(ByVal sender As Object, ByVal e As System.EventArgs)
        ExpandTree()
    End Sub

    ''' <summary>
    ''' Nothing happens without a selected budget. Unlike the toolbar actions, no message is shown
    ''' here.
    ''' </summary>
    Private Sub OnDeleteBudgetClick(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            If _budgetHolder.iIdBudget > 0 Then
                ' The confirmation shows the decrypted designation in upper case and the year,
                ' with No as the default button.
                If oMsg.ShowDialog(String.Format(oRM.GetString("44"), _budgetHolder.stDesignationDecrypted.ToUpper, _budgetHolder.iYear),
                                   oRM.GetString("4"),
                                   MessageBoxButtons.YesNo,
                                   MessageBoxIcon.Warning,
                                   MessageBoxDefaultButton.Button2) = DialogResult.Yes Then

                    Application.DoEvents()

                    ' Deletes only the holder row with this budget's id.
                    Dim stSQL As String = "DELETE FROM " & TN_BPHolder &
                                " WHERE " & FN_BPHolerId & "=" & _budgetHolder.iIdBudget & A_ExecSQLGrp
                    ExecuteSQLNonQuery(stSQL, oConnection, True, True, True, Nothing, String.Empty)

                    bNeedUpdateModBPGrid = True
                    bNeedUpdateModBPGraph = True
                    ' Resetting the selected budget to 0 before reloading the combo leaves no
                    ' stale reference to the deleted budget.
                    BPSetting.iBP = 0

                    LoadBudgetProvCombo()
                    LoadMain(RefreshType.RefreshData)
                    Update_PluginDone(A_NamespacePluginBdd)

                End If
            End If

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, A_NamespacePluginBdd, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    Private Sub OnLoadGridColumns(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            ' Builds a sorted list with two entries, key 0 for the main grid and key 1 for the
            ' synthesis grid, and passes it to the column display form in the database plugin.
            Dim oListColumns As New SortedList
            Dim oListColumn As BddMod.ListColumns

            '----------------------------------------
            'CONFIGURATION DES COLONNES DE LA GRID BP
            '----------------------------------------

            oListColumn.stPluginName = A_NamespacePluginBdd
            oListColumn.stBoardName = oRM.GetString("4")
            ' Casts the first control of MainPanel to DataGridView, so this throws, and the catch
            ' reports it, when the panel is empty or holds another control type.
            oListColumn.oColumns = New DataGridViewColumnCollection() {CType(MainPanel.Controls.Item(0), DataGridView).Columns}
            oListColumn.stKeyRegistry = A_NodeXmlBPGrid
            oListColumn.stColumnSetting = GetXml_KeyString(XmlDocReference, A_NodeXmlBPGrid, A_NamespacePluginBdd)
            oListColumn.iColumnBeginIndexAlwaysInvisible = -1
            oListColumns.Add(CInt(0), oListColumn)

            '--------------------------------------------
            'CONFIGURATION DES COLONNES DE LA GRID SYNTHE
            '--------------------------------------------

            oListColumn.stBoardName = oRM.GetString("31")
            oListColumn.oColumns = New DataGridViewColumnCollection() {DataGrid.Columns}
            oListColumn.stKeyRegistry = A_NodeXmlBPSyn
            oListColumn.stColumnSetting = GetXml_KeyString(XmlDocReference, A_NodeXmlBPSyn, A_NamespacePluginBdd)
            oListColumn.iColumnBeginIndexAlwaysInvisible = -1
            oListColumns.Add(CInt(1), oListColumn)

            ' Passes the form handle, the two column sets and 0 to the plugin's
            ' Start_FDisplayColumn.
            Run_SubStaticFromPlugin(Path.Combine(oPlugin.Info.DirectoryPath,
                                                 A_FileNameBdd),
                                    A_NamespacePluginBdd,
                                    "Start_FDisplayColumn",
                                    New Object() {Me.Handle, oListColumns, 0})

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, A_NamespacePluginBdd, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    Private Sub OnColumnResetClick(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            ' The checked state of Btn_BP_Grid selects which grid is reset: the main grid when
            ' checked, the synthesis grid otherwise. The default layout is saved in XML before it
            ' is applied.
            If Btn_BP_Grid.CheckState = CheckState.Checked Then
                SetXml_KeyValue(A_NodeXmlBPGrid, ColumnDefault.BPGrid, A_NamespacePluginBdd)
                ' The main grid may not exist yet, so the default is applied only when MainPanel
                ' has a control. The saved value still takes effect on the next build.
                If MainPanel.Controls.Count > 0 Then
                    DGV_Apply_DisplayColumn(CType(MainPanel.Controls.Item(0), DataGridView).Columns, ColumnDefault.BPGrid, bGlobalInProgress)
                End If
            Else
                SetXml_KeyValue(A_NodeXmlBPSyn, ColumnDefault.BPSynthesis, A_NamespacePluginBdd)
                DGV_Apply_DisplayColumn(DataGrid.Columns, ColumnDefault.BPSynthesis, bGlobalInProgress)
            End If
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, A_NamespacePluginBdd, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Forwards the click straight to Run_Calc.
    ''' </summary>
    Private Sub OnCalculateClick(ByVal sender As Object, ByVal e As System.EventArgs)
        Run_Calc()
    End Sub


End Class
