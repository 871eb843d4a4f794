' Rebuilds two display tables from the budget view in the main dataset: one for transactions paid
' up to today and one for those paid after today. Filters come from the category, marker and
' third-party tree plugins and from the form's filter controls, and they are assembled into one
' DataTable.Select expression. Each copied row gets a running balance, and the amounts are tallied
' into counts and sums. The running balance continues from the past table into the future table,
' so the past table must be built first. The method then sizes both grids, fills the totals grid,
' stores figures in decActivityBudget and calls Afficher_Equilibre last.
Imports System.IO

Imports GesFineBdd.BddMod
Imports PluginUIInterface

Partial Public Class F_ABM
    Inherits Form

    ''' <summary>
    ''' strAccountSingleTicked supplies the account id for the text search when multi-account mode
    ''' is off, and it is passed on to GetBudgetReceipt. Every failure is caught at the end and
    ''' shown as a message rather than thrown.
    ''' </summary>
    Public Sub AccountBookLoadOldFutur(ByVal strAccountSingleTicked As AccountHolder)               'Charge les transactions du compte sélectionné jusqu'à la date d'aujourd'hui ainsi que les transactions en "Futur".
        Try
            ' Calls the named static routine in the export plugin assembly, whose path is built
            ' from the application directory, before any table is read. The localized string and
            ' True are its only arguments.
            Call Run_SubStaticFromPlugin(Path.Combine(My.Application.Info.DirectoryPath, "plugin\plugin_MAB_export\bin\function_MAB_export.dll"), "function_MAB_export", "Check_TransactionInValidFuturEmptyOldOrDeleted", New Object() {oRM.GetString("cMAB_export_TransactionsInValidFuturEmptyOldOrDeleted"), True})

            ' bHistory is the inverse of the stored option. When the option is True, bHistory is
            ' False, and every field filter below (type, reconciliation, dates, amount, currency,
            ' payment, text) is skipped. The default sort is used, and the active-filter label
            ' ignores those controls.
            Dim bHistory As Boolean
            If GetXml_KeyBoolean(XmlDocReference, AccountBookDB.C_DB_N_OPTION, AccountBookDB.C_DB_N_OPTION_T_HISTORY) = True Then
                bHistory = False
            Else
                bHistory = True
            End If

            ' iNbAddition/iNbSubstraction sum the positive and negative past amounts and
            ' iNbPlus/iNbLess the future ones. iNb and iPos count past and future rows, and
            ' iNbTotal holds the current row's amount. All start at zero.
            Dim iNbTotal As Decimal
            Dim iNb As Integer
            Dim iPos As Integer
            Dim iNbAddition As Decimal
            Dim iNbSubstraction As Decimal
            Dim iNbPlus As Decimal
            Dim iNbLess As Decimal


            ' A missing plugin leaves its tree Nothing and its all-checked flag True, which the
            ' code treats as "no filter from this source". The same pattern repeats for markers
            ' and third parties.
            Dim objPluginBudget As Object = Get_Plugin("Category", True)
            Dim trvCategory As TreeView = Nothing
            Dim bBudgetCtrlAllCheckUnCheck As Boolean = True
            If objPluginBudget IsNot Nothing Then
                trvCategory = CType(CType(objPluginBudget, IPlugin).ReturnControlOfItems(), TreeView)
                bBudgetCtrlAllCheckUnCheck = Treeview_CtrlAllCheckUnCheck(True, trvCategory.Nodes, 2)
            End If

            Dim objPlugin As Object = Get_Plugin("Marker", True)
            Dim trvMarker As TreeView = Nothing
            Dim bMarkerCtrlAllCheckUnCheck As Boolean = True
            If objPlugin IsNot Nothing Then
                trvMarker = CType(CType(objPlugin, IPlugin).ReturnControlOfItems(), TreeView)
                bMarkerCtrlAllCheckUnCheck = Treeview_CtrlAllCheckUnCheck(True, trvMarker.Nodes, 0)
            End If

            Dim objPluginThirdParty As Object = Get_Plugin("ThirdParty", True)
            Dim trvParty As TreeView = Nothing
            Dim bThirdPartyCtrlAllCheckUnCheck As Boolean = True
            If objPluginThirdParty IsNot Nothing Then
                trvParty = CType(CType(objPluginThirdParty, IPlugin).ReturnControlOfItems(), TreeView)
                bThirdPartyCtrlAllCheckUnCheck = Treeview_CtrlAllCheckUnCheck(True, trvParty.Nodes, 1)
            End If

            'Indicateur de filtre actif
            If bBudgetCtrlAllCheckUnCheck = True AndAlso bMarkerCtrlAllCheckUnCheck = True AndAlso bThirdPartyCtrlAllCheckUnCheck = True AndAlso _
               (bHistory = False OrElse _
                (txdDateMin.Checked = False AndAlso txdDateMax.Checked = False AndAlso _
                 cboAmountOperator.SelectedItem.ToString = String.Empty AndAlso txbSearch.Text = String.Empty AndAlso _
                 cboPtMethod.SelectedIndex <= 0 AndAlso cboTypeTransaction.SelectedIndex <= 0 AndAlso cboTypePaymentDate.SelectedIndex <= 0 AndAlso _
                 cboOptionView.SelectedIndex <= 0 AndAlso CInt(cboCurrency.SelectedValue) <= 0)) Then
                ' The label is hidden only when all three trees are fully checked and either the
                ' history filters are off or every field filter is at its neutral value. Its
                ' Visible state later decides the sort header and the starting balance.
                lblFilterActive.Visible = False
            Else
                lblFilterActive.Visible = True
            End If

            Dim stSortData As String
            ' With no active filter on payment date, or with history filters off, the stored sort
            ' and normal headers are kept. Otherwise the headers switch to the filtered label,
            ' even when date type 0 keeps the stored sort.
            If (cboDateType.SelectedIndex = 0 AndAlso lblFilterActive.Visible = False) OrElse bHistory = False Then
                stSortData = AccountBookVariable.stSortData
                colBudgetDate.HeaderText = oRM.GetString("cMAB_ColumnDate")
                colBudgetRealDate.HeaderText = oRM.GetString("cMAB_ColumnDate")
            Else
                If cboDateType.SelectedIndex = 0 Then
                    stSortData = AccountBookVariable.stSortData
                Else
                    ' For date type 1, the payment and value date columns swap places in the sort
                    ' string. The placeholder is needed because two direct replacements would turn
                    ' both columns into the same name. For example, "payment, value" becomes
                    ' "value, payment".
                    stSortData = AccountBookVariable.stSortData.Replace(AccountBookDB.C_DB_T_BUDGET & "." & AccountBookDB.C_DB_F_BUDGET_D_DATE_PAYMENT, "#DATE_SWAP#").Replace(AccountBookDB.C_DB_T_BUDGET & "." & AccountBookDB.C_DB_F_BUDGET_D_DATE_VALUE, AccountBookDB.C_DB_T_BUDGET & "." & AccountBookDB.C_DB_F_BUDGET_D_DATE_PAYMENT).Replace("#DATE_SWAP#", AccountBookDB.C_DB_T_BUDGET & "." & AccountBookDB.C_DB_F_BUDGET_D_DATE_VALUE)
                End If
                colBudgetDate.HeaderText = oRM.GetString("cMAB_ColumnDateFiltered")
                colBudgetRealDate.HeaderText = oRM.GetString("cMAB_ColumnDateFiltered")
            End If

            Dim strWhere As String = String.Empty
            Dim strFilterBudget As String = String.Empty
            ' The category clause is built only when some categories are unchecked. An empty id
            ' list means none are checked, and "1=0" then matches no row.
            If bBudgetCtrlAllCheckUnCheck = False Then
                strFilterBudget = Get_IdCategoryEnabled(trvCategory, Nothing, True)
                If strFilterBudget <> String.Empty Then
                    Dim strIdBudget As String = String.Empty

                    ' With a current account, budget rows in the checked categories are looked up,
                    ' and their ids are added as an alternative match. The result of
                    ' Get_SQLWhereFromDataRow is used inside IN (...).
                    If strAccountCurrent <> String.Empty Then
                        Dim DrBudgetCategory() As DataRow = oDataSetMain.Tables(AccountBookDB.C_DB_T_BUDGET).Select("ID_CATEGORY IN (" & strFilterBudget & ")")
                        Dim strWhereId_BudgetUnique As String = Get_SQLWhereFromDataRow(AccountBookDB.C_DB_F_BUDGET_N_ID_BUDGET, DrBudgetCategory, False)
                        If strWhereId_BudgetUnique <> String.Empty Then
                            strWhere = " AND (ID_CATEGORY IN (" & strFilterBudget & ") OR " & AccountBookDB.C_DB_F_BUDGET_N_ID_BUDGET & " IN (" & strWhereId_BudgetUnique & ")" & strIdBudget & ")"
                        Else
                            strWhere = " AND (ID_CATEGORY IN (" & strFilterBudget & ")" & strIdBudget & ")"
                        End If
                    Else
                        strWhere = " AND (ID_CATEGORY IN (" & strFilterBudget & ")" & strIdBudget & ")"
                    End If
                Else
                    strWhere = " AND (1=0)"
                End If
            End If

            ' The marker and third-party helpers receive their all-checked flags, and their
            ' results are appended the same way as the category clause.
            strWhere &= Get_Marker_StringWhere(trvMarker, TCorTCPorTSO.M_SQL_T_CASH, bMarkerCtrlAllCheckUnCheck, "ID_MARKER")
            strWhere &= Get_ThirdParty_StringWhere(trvParty, bThirdPartyCtrlAllCheckUnCheck)


            Dim strWhereSearch As String = String.Empty
            If bHistory = True Then
                ' Transaction type values map as follows: 1 keeps B_BUDGET False; 2 keeps
                ' only-memo False; 3 keeps only-memo True; 4 keeps only-memo True with B_BUDGET
                ' False; 5 keeps both True. Any other value adds nothing. CStr gives the words
                ' True/False, which the Select expression reads as booleans.
                Select Case CInt(cboTypeTransaction.SelectedValue)
                    Case 1
                        strWhere &= " AND B_BUDGET=" & CStr(False)
                    Case 2
                        strWhere &= " AND " & AccountBookDB.C_DB_T_BUDGET & "." & AccountBookDB.C_DB_F_BUDGET_B_ONLY_MEMO & "=" & CStr(False)
                    Case 3
                        strWhere &= " AND " & AccountBookDB.C_DB_T_BUDGET & "." & AccountBookDB.C_DB_F_BUDGET_B_ONLY_MEMO & "=" & CStr(True)
                    Case 4
                        strWhere &= " AND " & AccountBookDB.C_DB_T_BUDGET & "." & AccountBookDB.C_DB_F_BUDGET_B_ONLY_MEMO & "=" & CStr(True) & " AND B_BUDGET=" & CStr(False)
                    Case 5
                        strWhere &= " AND " & AccountBookDB.C_DB_T_BUDGET & "." & AccountBookDB.C_DB_F_BUDGET_B_ONLY_MEMO & "=" & CStr(True) & " AND B_BUDGET=" & CStr(True)
                End Select

                ' Option view 1 keeps reconciled rows and 2 keeps unreconciled rows. Index 0 adds
                ' no clause.
                If cboOptionView.SelectedIndex = 1 Then
                    strWhere &= " AND " & AccountBookDB.C_DB_T_BUDGET & "." & AccountBookDB.C_DB_F_BUDGET_N_RECONCILED & "=" & CStr(True)
                ElseIf cboOptionView.SelectedIndex = 2 Then
                    strWhere &= " AND " & AccountBookDB.C_DB_T_BUDGET & "." & AccountBookDB.C_DB_F_BUDGET_N_RECONCILED & "=" & CStr(False)
                End If

                ' The min/max bounds use the value date for date type 1 and the payment date
                ' otherwise. The split between past and future below always uses the payment date.
                Dim strFieldDate As String = AccountBookDB.C_DB_T_BUDGET & "." & AccountBookDB.C_DB_F_BUDGET_D_DATE_PAYMENT
                If cboDateType.SelectedIndex = 1 Then strFieldDate = AccountBookDB.C_DB_T_BUDGET & "." & AccountBookDB.C_DB_F_BUDGET_D_DATE_VALUE

                ' Both bounds are inclusive, and each applies only when its date picker is
                ' checked.
                If txdDateMin.Checked = True Then strWhere &= " AND (" & strFieldDate & ">=" & FormatDate_DateToBdd(txdDateMin.Value) & ")"
                If txdDateMax.Checked = True Then strWhere &= " AND (" & strFieldDate & "<=" & FormatDate_DateToBdd(txdDateMax.Value) & ")"

                If cboAmountOperator.SelectedItem.ToString <> String.Empty Then
                    ' The amount condition is first run on the budget table so that split parts
                    ' can be matched. A view row is kept if it matches itself or if its
                    ' ID_BUDGET_REAL is among the matching ids. Those ids are also kept in
                    ' strWhereSearch for recomputing split amounts later.
                    Dim strHead As String = Get_OperatorCondition(cboAmountOperator.SelectedItem.ToString, txdAmount.Value, cboDigitSeparatorComma.SelectedItem.ToString, txdAmountComma.Value, AccountBookDB.C_DB_F_BUDGET_F_AMOUNT, True)
                    Dim ListRowFind() As DataRow = oDataSetMain.Tables(AccountBookDB.C_DB_T_BUDGET).Select(strHead)
                    Dim strFilter As String = Get_SQLWhereFromDataRow(AccountBookDB.C_DB_F_BUDGET_N_ID_BUDGET, ListRowFind, False)
                    If strFilter <> String.Empty Then
                        strWhere &= " AND ((" & strHead & ") OR ID_BUDGET_REAL IN (" & strFilter & "))"
                        strWhereSearch = Get_SQLWhereFromDataRow("ID_BUDGET", ListRowFind, False)
                    Else
                        ' No budget row matches the amount, so "1=0" empties both result tables.
                        strWhere &= " AND 1=0 AND " & strHead
                    End If
                End If
                If cboCurrency.SelectedIndex > 0 Then
                    strWhere &= " AND " & AccountBookDB.C_DB_T_CURRENCY & "." & AccountBookDB.C_DB_F_CURRENCY_N_ID_CURRENCY & "=" & CInt(cboCurrency.SelectedValue)
                End If
                If cboPtMethod.SelectedIndex > 0 Then
                    strWhere &= " AND (" & AccountBookDB.C_DB_T_PAYMENT_METHOD & "." & AccountBookDB.C_DB_F_PAYMENT_METHOD_N_ID_PAYMENT_METHOD & "=" & CInt(cboPtMethod.SelectedValue) & ")"
                End If
                ' The same combo value is compared with the payment-method id when cboPtMethodType
                ' is 1, and with the payment-date id otherwise.
                If cboTypePaymentDate.SelectedIndex > 0 Then
                    If CInt(cboPtMethodType.SelectedValue) = 1 Then
                        strWhere &= " AND " & AccountBookDB.C_DB_T_BUDGET & "." & AccountBookDB.C_DB_F_BUDGET_N_ID_PAYMENT_METHOD & "=" & CInt(cboTypePaymentDate.SelectedValue)
                    Else
                        strWhere &= " AND " & AccountBookDB.C_DB_T_BUDGET & "." & AccountBookDB.C_DB_F_BUDGET_N_ID_PAYMENT_DATE & "=" & CInt(cboTypePaymentDate.SelectedValue)
                    End If
                End If

                Dim txt As String = txbSearch.Text
                ' This parses as (txt = String.Empty) = False, so the search runs only for
                ' non-empty text.
                If txt = String.Empty = False Then
                    Dim txbSearchId_Accounts As String = String.Empty
                    ' The id list is either the single account or all accounts checked in the
                    ' Account plugin, joined by commas. For example, ids 3 and 7 give "3,7".
                    If AccountBookSetting.EnableMultiAccount = False Then
                        txbSearchId_Accounts = strAccountSingleTicked.iIdAccount.ToString
                    Else
                        Dim objPluginAccount As IPlugin = Get_Plugin("Account", True)
                        Dim Account() As AccountHolder = CType(objPluginAccount.ReturnCheckedItem(Nothing), AccountHolder())
                        For i As Integer = 0 To Account.Length - 1
                            If i = 0 Then
                                txbSearchId_Accounts = Account(i).iIdAccount.ToString
                            Else
                                txbSearchId_Accounts &= "," & Account(i).iIdAccount.ToString
                            End If
                        Next
                    End If

                    'Si la valeur recherché est un nom de dept et on la recherche comme un mot compléte
                    Dim ListRowFindSearchId_Debt() As DataRow = oDataSetMain.Tables(AccountBookDB.C_DB_T_DEBT).Select(AccountBookDB.C_DB_F_DEBT_N_ID_ACCOUNT & " IN (" & txbSearchId_Accounts & ") AND " & AccountBookDB.C_DB_T_DEBT & "." & AccountBookDB.C_DB_F_DEBT_T_L_NAME & " LIKE " & SQLQuoteSecure(SQLLikeSecure(txt)) & AccountBookDB.C_DB_F_FIELD_ORDERBY_NAME)
                    ' The ids of debts whose names match within those accounts feed the ID_DEBT
                    ' part of the final clause.
                    Dim strSearchId_Debt As String = Get_SQLWhereFromDataRow(AccountBookDB.C_DB_F_DEBT_N_ID_DEBT, ListRowFindSearchId_Debt, False)

                    Dim ListRowFindSearchId_Category As DataRow() = oDataSetMain.Tables(AccountBookDB.C_DB_T_VIEW_BUDGET_DEBT).Select(AccountBookDB.C_DB_F_DEBT_N_ID_ACCOUNT & " IN (" & txbSearchId_Accounts & ") AND " & AccountBookDB.C_DB_F_VIEW_DEBT_BUDGET_T_L_NAME & " LIKE " & SQLQuoteSecure(SQLLikeSecure(txt)) & " OR " & AccountBookDB.C_DB_F_VIEW_DEBT_BUDGET_T_L_NAME_BUDGET & " LIKE " & SQLQuoteSecure(SQLLikeSecure(txt)) & AccountBookDB.C_DB_F_FIELD_ORDERBY_NAME)
                    ' Matches from the combined budget/debt view on either name column supply
                    ' budget ids.
                    Dim strSearchId_Category As String = Get_SQLWhereFromDataRow(AccountBookDB.C_DB_F_BUDGET_N_ID_BUDGET, ListRowFindSearchId_Category, False)

                    ' Budget rows whose own name matches are found here. Their ids are merged into
                    ' the budget-id list below and also combined with any amount-filter ids in
                    ' strWhereSearch.
                    Dim ListRowFindSearchId_Budget() As DataRow = oDataSetMain.Tables(AccountBookDB.C_DB_T_BUDGET).Select(AccountBookDB.C_DB_F_DEBT_T_L_NAME & " LIKE " & SQLQuoteSecure(SQLLikeSecure(txt)) & AccountBookDB.C_DB_F_FIELD_ORDERBY_NAME)
                    Dim strSearchId_Budget As String = Get_SQLWhereFromDataRow(AccountBookDB.C_DB_F_BUDGET_N_ID_BUDGET, ListRowFindSearchId_Budget, False)

                    If strSearchId_Budget <> String.Empty Then
                        If strSearchId_Category <> String.Empty Then
                            strSearchId_Category &= "," & strSearchId_Budget
                        Else
                            strSearchId_Category = strSearchId_Budget
                        End If

                        If strWhereSearch <> String.Empty Then
                            ' When an amount filter already produced ids, Get_ListFilter with
                            ' AND_FILTER combines the name-matched ids with them.
                            strWhereSearch = Get_ListFilter(Get_SQLWhereFromDataRow("ID_BUDGET", ListRowFindSearchId_Budget, False), strWhereSearch, FilterType.AND_FILTER)
                        Else
                            strWhereSearch = Get_SQLWhereFromDataRow("ID_BUDGET", ListRowFindSearchId_Budget, False)
                        End If
                    End If

                    ' A row passes if its debt or its budget id matched. If nothing matched,
                    ' strWhere is replaced with "1=0", so the earlier clauses no longer matter
                    ' because no row can pass.
                    If strSearchId_Debt <> String.Empty AndAlso strSearchId_Category <> String.Empty Then
                        strWhere &= " AND (" & AccountBookDB.C_DB_F_BUDGET_N_ID_DEBT & " IN (" & strSearchId_Debt & ") OR " & AccountBookDB.C_DB_F_BUDGET_N_ID_BUDGET & " IN (" & strSearchId_Category & "))"
                    ElseIf strSearchId_Debt <> String.Empty AndAlso strSearchId_Category = String.Empty Then
                        strWhere &= " AND " & AccountBookDB.C_DB_F_BUDGET_N_ID_DEBT & " IN (" & strSearchId_Debt & ")"
                    ElseIf strSearchId_Debt = String.Empty AndAlso strSearchId_Category <> String.Empty Then
                        strWhere &= " AND " & AccountBookDB.C_DB_F_BUDGET_N_ID_BUDGET & " IN (" & strSearchId_Category & ")"
                    Else
                        strWhere = " AND (1=0)"
                    End If
                End If
            End If

            'Création de table virtuelles à partir de Table principal de DataSet afin de modifier la structure - seulement l'affiche -
            If oDataSetMain.Tables(AccountBookDB.C_DB_T_VIEW_DBASE_BUDGET_REAL) Is Nothing = True Then
                ' On first use, the display table is a schema-only clone of the view. Later calls
                ' only clear it, so its columns stay those of the view when the table was created.
                Dim tbl As DataTable = oDataSetMain.Tables(AccountBookDB.C_DB_T_VIEW_BUDGET).Clone
                tbl.TableName = AccountBookDB.C_DB_T_VIEW_DBASE_BUDGET_REAL
                oDataSetMain.Tables.Add(tbl)
            Else
                oDataSetMain.Tables(AccountBookDB.C_DB_T_VIEW_DBASE_BUDGET_REAL).Clear()
            End If
            ' strWhere always begins with " AND" or is empty, so it can follow the date test
            ' directly.
            Dim drs() As DataRow = oDataSetMain.Tables(AccountBookDB.C_DB_T_VIEW_BUDGET).Select("(" & AccountBookDB.C_DB_F_BUDGET_D_DATE_PAYMENT & "<=" & FormatDate_DateToBdd(System.DateTime.Today) & ")" & strWhere, stSortData)
            Dim drBudget As DataRow
            Dim obj_data() As Object
            Dim DBbudgetDeleter As Decimal
            iNb = 0
            ' Without a filter, the balance starts at the last sorted row's stored real balance
            ' minus its amount, which is the balance just before that row. For example, a balance
            ' of 500 with an amount of 100 gives 400, which becomes 500 again once that row is
            ' added. With a filter, the start is 0, so balances are sums of the filtered amounts
            ' only.
            If drs.Length > 0 AndAlso lblFilterActive.Visible = False Then
                DBbudgetDeleter = CDec(drs(drs.Length - 1).Item(AccountBookDB.C_DB_F_BUDGET_F_BALANCE_REAL)) - CDec(drs(drs.Length - 1).Item(AccountBookDB.C_DB_F_BUDGET_F_AMOUNT))
            End If

            'Récupère la ligne de données sur les transactions de la table T_VIEW_BUDGET dans l'objet datarow
            For i As Integer = drs.Length - 1 To 0 Step -1
                ' The row's values are copied into a new row, so replacing amounts and balances
                ' never changes the view table.
                obj_data = drs(i).ItemArray
                drBudget = oDataSetMain.Tables(AccountBookDB.C_DB_T_VIEW_DBASE_BUDGET_REAL).NewRow()
                drBudget.ItemArray = obj_data

                'Faire le filtre par Montant pour les transactions sélectionnés
                If strFilterBudget <> String.Empty OrElse strWhereSearch <> String.Empty Then
                    ' When a category or search filter is active, a split row (N_NB_SPLIT
                    ' non-zero, currency flag unchecked) shows only the sum of its parts that pass
                    ' the filter. If no part passes, Compute returns DBNull, which becomes 0. For
                    ' example, parts of 20, 30 and 50 with only the 30 part's category checked
                    ' show 30.
                    If CDec(drBudget("N_NB_SPLIT")) <> 0 AndAlso CInt(drBudget(AccountBookDB.C_DB_F_BUDGET_N_IS_CURRENCY)) = CheckState.Unchecked Then
                        Dim strFilterCategory As String = "ID_BUDGET_REAL=" & CInt(drBudget(AccountBookDB.C_DB_F_BUDGET_N_ID_BUDGET))
                        If strFilterBudget <> String.Empty Then
                            strFilterCategory &= " AND ID_CATEGORY IN (" & strFilterBudget & ")"
                        End If
                        If strWhereSearch <> String.Empty Then
                            strFilterCategory &= " AND ID_BUDGET IN (" & strWhereSearch & ")"
                        End If
                        Dim value As Object = oDataSetMain.Tables(AccountBookDB.C_DB_T_BUDGET).Compute("SUM(" & AccountBookDB.C_DB_F_BUDGET_F_AMOUNT & ")", strFilterCategory)
                        If Not value Is DBNull.Value Then
                            iNbTotal = CDec(value)
                        Else
                            iNbTotal = 0
                        End If
                        drBudget(AccountBookDB.C_DB_F_BUDGET_F_AMOUNT) = iNbTotal
                    Else
                        iNbTotal = CDec(drBudget(AccountBookDB.C_DB_F_BUDGET_F_AMOUNT))
                    End If
                Else
                    iNbTotal = CDec(drBudget(AccountBookDB.C_DB_F_BUDGET_F_AMOUNT))
                End If
                ' DBbudgetDeleter carries the running balance row by row, in reverse sort order.
                DBbudgetDeleter += iNbTotal
                drBudget(AccountBookDB.C_DB_F_BUDGET_F_BALANCE_REAL) = DBbudgetDeleter

                ' Zero amounts are counted only for split rows, such as a split whose filtered
                ' parts sum to 0.
                Select Case iNbTotal
                    Case Is < 0
                        iNbSubstraction += iNbTotal
                        iNb += 1
                    Case Is > 0
                        iNbAddition += iNbTotal
                        iNb += 1
                    Case 0
                        If CInt(drBudget("N_NB_SPLIT")) <> 0 Then
                            iNb += 1
                        End If
                End Select

                ' Inserting at index 0 while walking from the last row to the first restores the
                ' sort order in the display table.
                oDataSetMain.Tables(AccountBookDB.C_DB_T_VIEW_DBASE_BUDGET_REAL).Rows.InsertAt(drBudget, 0)
            Next
            ' AcceptChanges leaves every copied row marked Unchanged.
            oDataSetMain.Tables(AccountBookDB.C_DB_T_VIEW_DBASE_BUDGET_REAL).AcceptChanges()

            'Création de table virtuelles pour les transactions futures
            If oDataSetMain.Tables(AccountBookDB.C_DB_T_VIEW_DBASE_BUDGET_FUTUR) Is Nothing = True Then
                ' The future table follows the same rules as the past table and is cloned once,
                ' then cleared on later calls.
                Dim tbl As DataTable = oDataSetMain.Tables(AccountBookDB.C_DB_T_VIEW_BUDGET).Clone
                tbl.TableName = AccountBookDB.C_DB_T_VIEW_DBASE_BUDGET_FUTUR
                oDataSetMain.Tables.Add(tbl)
            Else
                oDataSetMain.Tables(AccountBookDB.C_DB_T_VIEW_DBASE_BUDGET_FUTUR).Clear()
            End If
            ' Future rows are dated strictly after today. DBbudgetDeleter is not reset, so future
            ' balances continue from the last past balance.
            drs = oDataSetMain.Tables(AccountBookDB.C_DB_T_VIEW_BUDGET).Select("(" & AccountBookDB.C_DB_F_BUDGET_D_DATE_PAYMENT & ">" & FormatDate_DateToBdd(System.DateTime.Today) & ")" & strWhere, stSortData)

            iPos = 0
            For i As Integer = drs.Length - 1 To 0 Step -1
                obj_data = drs(i).ItemArray
                drBudget = oDataSetMain.Tables(AccountBookDB.C_DB_T_VIEW_DBASE_BUDGET_FUTUR).NewRow()
                drBudget.ItemArray = obj_data

                'Faire le filtre par Montant pour les transactions futures
                If strFilterBudget <> String.Empty OrElse strWhereSearch <> String.Empty Then
                    If CDec(drBudget("N_NB_SPLIT")) <> 0 AndAlso CInt(drBudget(AccountBookDB.C_DB_F_BUDGET_N_IS_CURRENCY)) = CheckState.Unchecked Then
                        Dim strFilterCategory As String = "ID_BUDGET_REAL=" & CInt(drBudget(AccountBookDB.C_DB_F_BUDGET_N_ID_BUDGET))
                        If strFilterBudget <> String.Empty Then
                            strFilterCategory &= " AND ID_CATEGORY IN (" & strFilterBudget & ")"
                        End If
                        If strWhereSearch <> String.Empty Then
                            strFilterCategory &= " AND ID_BUDGET IN (" & strWhereSearch & ")"
                        End If
                        Dim value As Object = oDataSetMain.Tables(AccountBookDB.C_DB_T_BUDGET).Compute("SUM(" & AccountBookDB.C_DB_F_BUDGET_F_AMOUNT & ")", strFilterCategory)
                        If Not value Is DBNull.Value Then
                            iNbTotal = CDec(value)
                        Else
                            iNbTotal = 0
                        End If
                        drBudget(AccountBookDB.C_DB_F_BUDGET_F_AMOUNT) = iNbTotal
                    Else
                        iNbTotal = CDec(drBudget(AccountBookDB.C_DB_F_BUDGET_F_AMOUNT))
                    End If
                Else
                    iNbTotal = CDec(drBudget(AccountBookDB.C_DB_F_BUDGET_F_AMOUNT))
                End If
                DBbudgetDeleter += iNbTotal
                drBudget(AccountBookDB.C_DB_F_BUDGET_F_BALANCE_REAL) = DBbudgetDeleter

                ' Future rows fill iNbPlus, iNbLess and iPos, and they use the same rule as before
                ' for zero split amounts.
                Select Case iNbTotal
                    Case Is < 0
                        iNbLess += iNbTotal
                        iPos += 1
                    Case Is > 0
                        iNbPlus += iNbTotal
                        iPos += 1
                    Case 0
                        If CInt(drBudget("N_NB_SPLIT")) <> 0 Then
                            iPos += 1
                        End If
                End Select

                oDataSetMain.Tables(AccountBookDB.C_DB_T_VIEW_DBASE_BUDGET_FUTUR).Rows.InsertAt(drBudget, 0)
            Next
            oDataSetMain.Tables(AccountBookDB.C_DB_T_VIEW_DBASE_BUDGET_FUTUR).AcceptChanges()

            'Nombre de transactions futures
            dgvTDBbudget.RowCount = 0
            Try
                ' Setting the count to zero first drops the old rows. Any exception from setting
                ' the new count is ignored, which leaves the grid empty.
                dgvTDBbudget.RowCount = oDataSetMain.Tables(AccountBookDB.C_DB_T_VIEW_DBASE_BUDGET_FUTUR).Rows.Count
            Catch ex As Exception
            End Try
            ' The first visible cell is deselected so that no row appears selected after the
            ' reload.
            If dgvTDBbudget.FirstDisplayedCell Is Nothing = False Then dgvTDBbudget.FirstDisplayedCell.Selected = False

            ' The future grid scrolls to its last row only when it has rows and some height below
            ' the header to show them.
            If oDataSetMain.Tables(AccountBookDB.C_DB_T_VIEW_DBASE_BUDGET_FUTUR).Rows.Count > 0 AndAlso dgvTDBbudget.Height - dgvTDBbudget.ColumnHeadersHeight > 0 Then
                dgvTDBbudget.FirstDisplayedScrollingRowIndex = oDataSetMain.Tables(AccountBookDB.C_DB_T_VIEW_DBASE_BUDGET_FUTUR).Rows.Count - 1
            End If

            'Nombre de transactions anciennes et courantes
            dgvTDBbudgetReal.RowCount = 0
            Try
                ' The past grid uses the same reset-then-count pattern, but unlike the future grid
                ' it is not scrolled.
                dgvTDBbudgetReal.RowCount = oDataSetMain.Tables(AccountBookDB.C_DB_T_VIEW_DBASE_BUDGET_REAL).Rows.Count
            Catch ex As Exception
            End Try
            If dgvTDBbudgetReal.FirstDisplayedCell Is Nothing = False Then dgvTDBbudgetReal.FirstDisplayedCell.Selected = False

            '-------------------------------------------------------------------------------------
            'Ajustement de couleur pour les montant négatif et positif des sèries d'opérations-
            '-------------------------------------------------------------------------------------
            Call DGV_CellForecolor(dgvResultsHistory, 1, 1, iNbAddition, AccountBookSetting.A_NbDecimalMax)
            ' In the totals grid, row 1 holds past figures, row 2 future figures and row 3 both
            ' combined. Column 1 is the positive sum, column 2 the negative sum and column 3 the
            ' net. Each cell's colour is set from the same value before the formatted text is
            ' written.
            dgvResultsHistory.Rows(1).Cells(1).Value = FormatNumber_Transaction(iNbAddition, AccountBookSetting.A_NbDecimalMax, AccountBookSetting.A_NbDecimalDisplay, True, False)
            Call DGV_CellForecolor(dgvResultsHistory, 1, 2, iNbSubstraction, AccountBookSetting.A_NbDecimalMax)
            dgvResultsHistory.Rows(1).Cells(2).Value = FormatNumber_Transaction(iNbSubstraction, AccountBookSetting.A_NbDecimalMax, AccountBookSetting.A_NbDecimalDisplay, True, False)
            Call DGV_CellForecolor(dgvResultsHistory, 1, 3, iNbAddition + iNbSubstraction, AccountBookSetting.A_NbDecimalMax)
            dgvResultsHistory.Rows(1).Cells(3).Value = FormatNumber_Transaction(iNbAddition + iNbSubstraction, AccountBookSetting.A_NbDecimalMax, AccountBookSetting.A_NbDecimalDisplay, True, False)

            '---------------------------------------------------------------------------------
            'Ajustement de couleur pour les montant négatif et positif des transactions future
            '---------------------------------------------------------------------------------
            Call DGV_CellForecolor(dgvResultsHistory, 2, 1, iNbPlus, AccountBookSetting.A_NbDecimalMax)
            ' The future figures come from iNbPlus and iNbLess, and the net is their sum.
            dgvResultsHistory.Rows(2).Cells(1).Value = FormatNumber_Transaction(iNbPlus, AccountBookSetting.A_NbDecimalMax, AccountBookSetting.A_NbDecimalDisplay, True, False)
            Call DGV_CellForecolor(dgvResultsHistory, 2, 2, iNbLess, AccountBookSetting.A_NbDecimalMax)
            dgvResultsHistory.Rows(2).Cells(2).Value = FormatNumber_Transaction(iNbLess, AccountBookSetting.A_NbDecimalMax, AccountBookSetting.A_NbDecimalDisplay, True, False)
            Call DGV_CellForecolor(dgvResultsHistory, 2, 3, iNbPlus + iNbLess, AccountBookSetting.A_NbDecimalMax)
            dgvResultsHistory.Rows(2).Cells(3).Value = FormatNumber_Transaction(iNbPlus + iNbLess, AccountBookSetting.A_NbDecimalMax, AccountBookSetting.A_NbDecimalDisplay, True, False)

            '-------------------------------------------------------------------------------------------------------------------------------
            'Ajustement de couleur pour les montant totals des séries d'operations et de transactions future négatif ou positif confondues-
            '-------------------------------------------------------------------------------------------------------------------------------
            Call DGV_CellForecolor(dgvResultsHistory, 3, 1, iNbAddition + iNbPlus, AccountBookSetting.A_NbDecimalMax)
            ' The combined row adds the past and future sums. For example, +300/−120 past with
            ' +50/−80 future gives +350, −200 and net 150.
            dgvResultsHistory.Rows(3).Cells(1).Value = FormatNumber_Transaction(iNbAddition + iNbPlus, AccountBookSetting.A_NbDecimalMax, AccountBookSetting.A_NbDecimalDisplay, True, False)
            Call DGV_CellForecolor(dgvResultsHistory, 3, 2, iNbSubstraction + iNbLess, AccountBookSetting.A_NbDecimalMax)
            dgvResultsHistory.Rows(3).Cells(2).Value = FormatNumber_Transaction(iNbSubstraction + iNbLess, AccountBookSetting.A_NbDecimalMax, AccountBookSetting.A_NbDecimalDisplay, True, False)
            Call DGV_CellForecolor(dgvResultsHistory, 3, 3, iNbAddition + iNbPlus + iNbSubstraction + iNbLess, AccountBookSetting.A_NbDecimalMax)
            dgvResultsHistory.Rows(3).Cells(3).Value = FormatNumber_Transaction(iNbAddition + iNbPlus + iNbSubstraction + iNbLess, AccountBookSetting.A_NbDecimalMax, AccountBookSetting.A_NbDecimalDisplay, True, False)

            '---------------------------------------------------------------------------------------------------------
            'Calcul du solde total des séries d'opérations de transactions futures avec le solde du compte en cours -
            '---------------------------------------------------------------------------------------------------------
            Dim iView As Decimal
            ' iView and iViewOutlay start at zero, are passed to GetBudgetReceipt, and whatever
            ' they hold afterwards is stored in slots 2 and 3.
            Dim iViewOutlay As Decimal
            Call GetBudgetReceipt(strAccountSingleTicked, iView, iViewOutlay)
            Call GetBudgetOutlay()

            ' Slots 0 and 1 take the past and future counts and slot 4 the result of
            ' GetAccountBook. All of them are filled before Afficher_Equilibre runs.
            decActivityBudget(0) = iNb
            decActivityBudget(1) = iPos

            decActivityBudget(2) = iView
            decActivityBudget(3) = iViewOutlay
            decActivityBudget(4) = GetAccountBook()

            Call Afficher_Equilibre()

        Catch ex As Exception
            ' On any error the global in-progress flag is cleared and the message and stack trace
            ' are shown. The tables and grids may be left partly rebuilt.
            AccountBookVariable.bGlobalInProgress = False
            oMsg.ShowDialog(ex.Message & System.Environment.NewLine & ex.StackTrace, AccountBookGlobal_msg.C_DB_E_Erreur, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub
End Class
