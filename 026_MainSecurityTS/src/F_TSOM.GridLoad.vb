' Builds the data behind the TSO grid of F_TSOM and sets the decimal precision of its quantity and
' price inputs. NbDecimal reads the maximum and displayed decimal counts from a plugin and applies
' them to the two numeric up-down controls. TSOAddGrid first records which rows of the current
' TableTSOList are marked as shown. It then reloads that table from the database for the current
' account and the checked securities, and merges rows derived from TableTSOContener into it. Next
' it computes the PNL figures of each row according to its status and kind, and restores the shown
' marks. Both methods work on the shared BddMod.oDataSetMain and SecurityTSSetting, and the filter
' must be captured before the reload because the reload replaces the table.
Imports GesFineBdd
Imports GesFineClass
Imports PluginUIInterface
Imports System.Text

Partial Public Class F_TSOM
    Inherits System.Windows.Forms.Form

#Region "Methods"

    ''' <summary>
    ''' Reads the precision afresh on every call, so a changed plugin setting takes effect the next
    ''' time the form refreshes its inputs.
    ''' </summary>
    Private Sub NbDecimal()

        Try

            ' Skips all the work once the form is closing or not yet created, so the plugin calls
            ' and the control formatting never touch disposed controls.
            If Not (Me.Disposing OrElse Me.IsDisposed) AndAlso Me.Created Then

                'Maximum of decimal numbers to record
                SecurityTSSetting.A_NbDecimalMax = CInt(BddMod.Run_FunctionStaticFromPlugin(System.IO.Path.Combine(System.IO.Path.Combine(My.Application.Info.DirectoryPath, PluginName), SubDirNameGlobal), PluginName, A_NbDecimalMaxGet, Nothing))
                ' Both settings come from the same plugin assembly folder (application directory,
                ' PluginName, SubDirNameGlobal), and only the requested function key differs. CInt
                ' turns a Nothing result into 0.
                SecurityTSSetting.A_NbDecimalDisplay = CInt(BddMod.Run_FunctionStaticFromPlugin(System.IO.Path.Combine(System.IO.Path.Combine(My.Application.Info.DirectoryPath, PluginName), SubDirNameGlobal), PluginName, A_NbDecimalDisplayGet, Nothing))
                'Format the cells containing decimal numbers
                BddMod.NUD_Format_Transaction(Me.NUD_TSQuantity, SecurityTSSetting.A_NbDecimalMax, SecurityTSSetting.A_NbDecimalDisplay, SecurityTSVariable.bGlobalInProgress)
                ' Quantity and price get the same maximum and display precision, so the two inputs
                ' always agree on their number of decimals.
                BddMod.NUD_Format_Transaction(Me.NUD_Price, SecurityTSSetting.A_NbDecimalMax, SecurityTSSetting.A_NbDecimalDisplay, SecurityTSVariable.bGlobalInProgress)

            End If

        Catch ex As Exception

            ' Errors are not rethrown: the message and stack trace are shown in a modal dialog and
            ' the caller carries on.
            BddMod.oMsg.ShowDialog(ex.Message + Environment.NewLine + ex.StackTrace, ReadI("Mod23", "MsgTitle500"), MessageBoxButtons.OK, MessageBoxIcon.None)

        End Try

    End Sub

    'Load the different datagridviews  
    Private Sub TSOAddGrid(ByVal e As BddMod.RefreshType)

        ' Any exception during loading or calculation lands in the single handler at the end,
        ' which leaves the table in whatever state it had reached.
        Try

            ' Same guard as in NbDecimal: nothing is reloaded for a form that is closing or not
            ' yet created.
            If Not (Me.Disposing OrElse Me.IsDisposed) AndAlso Me.Created Then

                'Init var Models 
                BddMod.Run_SubStaticFromPlugin(System.IO.Path.Combine(My.Application.Info.DirectoryPath, PluginNameSubTSO), PluginNameSubTSO, A_SubInit_TSO, New Object() {BddMod.oRM.GetString("A_TSO"), True})

                'Eventual filter 
                Dim stFilter As String = String.Empty
                ' The shown marks are read from the table as it stands before the reload below,
                ' because the reloaded table starts with every row hidden.
                If Not BddMod.oDataSetMain.Tables(TableTSOList) Is Nothing Then
                    ' CStr(True) yields "True", so the Select expression compares the show column
                    ' with the Boolean literal and returns the rows the user had marked.
                    Dim oRows() As DataRow = BddMod.oDataSetMain.Tables(TableTSOList).Select(ShowColumn + " = " + CStr(True))
                    If oRows.Length > 0 Then
                        ' The condition is built on TableColumnIdTSO from the ids of the marked
                        ' rows and is later passed to DataTable.Select, so it has to stay valid as
                        ' a DataColumn expression as well as SQL.
                        stFilter = "( " + BddMod.Get_SQLWhereFromDataRow(TableColumnIdTSO, oRows, False) + " )"
                    End If
                End If

                'Get the list of TSO with values (> 0) 
                '>> Get the list of TSO depending on the selected securities
                Dim iIdTSCalculDefaultDataGrid As Integer = CInt(BddMod.Run_FunctionStaticFromPlugin(System.IO.Path.Combine(System.IO.Path.Combine(My.Application.Info.DirectoryPath, PluginName), FileNameSubTSCSetting), PluginName, A_TSCIdDefaultDataGridKey, Nothing))
                ' The account whose TSO rows are loaded is read from the XML reference document
                ' rather than from the form.
                Dim iIdAccount As Integer = BddMod.GetXml_KeyInteger(BddMod.XmlDocReference, SubAccountNumberKey, String.Empty)
                ' The portfolio plugin is looked up by its localized tab caption, and its item
                ' control is expected to be the security TreeView.
                Dim oTreePortfolio As Object = BddMod.Get_Plugin(ReadI("Mod01", "Tab2"), True)
                Dim treeviewSecurity As TreeView = Nothing
                Dim stIdSecurity As String = String.Empty
                Dim bIsOnlyActif As Boolean = True
                Dim iIdSecurityListSelected As Integer
                ' Without the portfolio plugin, treeviewSecurity stays Nothing and is passed to
                ' TSOUpdateGrid that way, and stIdSecurity stays empty.
                If Not oTreePortfolio Is Nothing Then
                    treeviewSecurity = CType(CType(oTreePortfolio, IPlugin).ReturnControlOfItems, TreeView)
                    Dim stMsgError As String = String.Empty
                    Dim oSecurityListCheck As BddMod.SecurityList = BddMod.Get_SecurityListCheck(treeviewSecurity, stMsgError)
                    iIdSecurityListSelected = oSecurityListCheck.iIdList
                    ' In multi-security mode every checked security of the selected list goes into
                    ' the IN list. Otherwise only the single checked security's id is used.
                    If SecurityTSSetting.EnableMultiSecurity Then
                        stIdSecurity = BddMod.Get_SecurityListIdCheckedFromIdList(treeviewSecurity, iIdSecurityListSelected, True)
                    Else
                        Dim oInfoSelected As BddMod.SecurityStock = BddMod.Get_SecurityCheckUnique(treeviewSecurity, iIdSecurityListSelected)
                        stIdSecurity = oInfoSelected.iIdSecurity.ToString
                    End If
                End If
                ' Active rows of the account, of the default grid transaction and of the chosen
                ' securities are loaded, ordered by order rank and then tree level. The merge loop
                ' below walks the rows in this order.
                Dim stSQL As String = " WHERE " + TableColumn_TSOIdAccount + " = " + CStr(iIdAccount) +
                    " AND " + TableColumn_TSOIdTransaction + " = " + CStr(iIdTSCalculDefaultDataGrid) +
                    " AND " + TableColumn_TSOActif + " = " + BddMod.Get_BoolToSQL(True) +
                    " AND " + TableColumn_TSOIdSecurity + " IN (" + stIdSecurity +
                    ")" + " ORDER BY " + TableColumn_TSOOrderRank + ", " + TableColumn_TSOTreeLevel

                'Load Table
                BddMod.LoadTableBddInTableDts(TableTSOList, stSQL, BddMod.oConnection, BddMod.oDataSetMain, Nothing)
                'Update DataColumn           
                Dim NewColumnEdit As New DataColumn
                ' The show flag is a non-null Boolean defaulting to False, so every reloaded row
                ' starts hidden until the saved filter is reapplied at the end.
                With NewColumnEdit
                    .ColumnName = TableTSOShow
                    .ReadOnly = False
                    .DataType = GetType(Boolean)
                    .AllowDBNull = False
                    .DefaultValue = False
                End With
                BddMod.oDataSetMain.Tables(TableTSOList).Columns.Add(NewColumnEdit)
                ' The account holder, last value, expected PNL and expected percentage columns are
                ' not loaded from the database. They are filled by the calculation loop below.
                BddMod.oDataSetMain.Tables(TableTSOList).Columns.Add(TableTSOAccountHolder, GetType(String))
                BddMod.oDataSetMain.Tables(TableTSOList).Columns.Add(TableTSOLastValue, GetType(Decimal))
                BddMod.oDataSetMain.Tables(TableTSOList).Columns.Add(TableColumn_TSOPNLExpected, GetType(Decimal))
                BddMod.oDataSetMain.Tables(TableTSOList).Columns.Add(TableColumn_TSOPercentPnlExpected, GetType(Decimal))
                ' The key on the id column makes Rows.Add and InsertAt reject a second row with
                ' the same id, including the negative ids given to the merged rows.
                BddMod.oDataSetMain.Tables(TableTSOList).PrimaryKey = { BddMod.oDataSetMain.Tables(TableTSOList).Columns.Item(TableColumnIdTSO) }

                'Add the keys of the TSO contained in TSObis
                stSQL = " WHERE " + TableColumn_TSOIdTSO + " IN (" +
                    "SELECT " + TableColumn_TSOIdTSORefer +
                    " FROM " + TableTSOList +
                    " WHERE " + TableColumn_TSOIdAccount + " = " + CStr(iIdAccount) +
                    " AND " + TableColumn_TSOIdTransaction + " = " + CStr(iIdTSCalculDefaultDataGrid) +
                    " AND " + TableColumn_TSOActif + " = " + BddMod.Get_BoolToSQL(True) +
                    " AND " + TableColumn_TSOIdSecurity + " IN (" + stIdSecurity +
                    ")" + " AND " + TableColumn_TSOIdTSO + " <> " + TableColumn_TSOIdTSORefer +
                    " UNION ALL" +
                    " SELECT " + TableColumn_TSOIdTSO +
                    " FROM " + TableTSOList +
                    " WHERE " + TableColumn_TSOTypeOrder + " = " + CStr(1) +
                    ")" + " ORDER BY " + TableColumn_TSOTreeLevel 'Add parents already inserted in order to have the key

                'Load Table
                BddMod.LoadTableBddInTableDts(TableTSOContener, stSQL, BddMod.oConnection, BddMod.oDataSetMain, Nothing)

                'Added data for display
                Dim bHaveAdded As Boolean = False 'Allows you to know if you have already added the row
                ' TableTSOContener holds the parents referenced by the active rows (where
                ' IdTSORefer differs from the row's own id) plus every row with TypeOrder 1,
                ' ordered by tree level. Each of these rows is turned into a new row of
                ' TableTSOList.
                Dim iIdSecurityCurrent As Integer = 0
                'Update data
                For Each oRowContener As DataRow In BddMod.oDataSetMain.Tables(TableTSOContener).Rows

                    'Init
                    bHaveAdded = False
                    Dim dDateContener As Date = CType(oRowContener(TableColumn_TSODateTx), Date)
                    'Fill each row
                    Dim oRow As DataRow = BddMod.oDataSetMain.Tables(TableTSOList).NewRow() 'NewRow
                    ' iIdSecurityCurrent is the insertion cursor in TableTSOList, and the new id
                    ' is the negated cursor plus one. For example, a cursor of 0 gives id -1 and a
                    ' cursor of 3 gives id -4.
                    oRow(TableColumnIdTSO) = -(iIdSecurityCurrent + 1) 'Init value for row
                    oRow(TableColumn_TSOIdSecurity) = CType(oRowContener(TableColumn_TSOIdSecurity), Integer)
                    oRow(TableColumn_TSOLabel) = oRowContener(TableColumn_TSOLabel)
                    oRow(TableColumn_TSOIdAccount) = CType(oRowContener(TableColumn_TSOIdAccount), Integer)
                    oRow(TableColumn_TSOIdTransaction) = CType(oRowContener(TableColumn_TSOIdTransaction), Integer)
                    ' Merged rows always get status code 160, type order 1 and the default kind of
                    ' their security. Their order rank is copied from the container's kind.
                    oRow(TableColumn_TSOStatus) = 160
                    oRow(TableColumn_TSOKind) = BddMod.Get_TSOKindDefault(CType(oRowContener(TableColumn_TSOIdSecurity), Integer))
                    oRow(TableColumn_TSOTypeOrder) = 1
                    oRow(TableColumn_TSODateTx) = CType(oRowContener(TableColumn_TSODateTx), Date)
                    ' PriceLast of the merged row is taken from the container's manual last price,
                    ' not from its PriceLast.
                    oRow(TableColumn_TSOOrderRank) = oRowContener(TableColumn_TSOKind)
                    oRow(TableColumn_TSOPriceLast) = oRowContener(TableColumn_TSOPriceLastManual)
                    oRow(TableColumn_TSOIdCurrency) = oRowContener(TableColumn_TSOIdCurrency)
                    oRow(TableColumn_TSOFee) = oRowContener(TableColumn_TSOFee)
                    oRow(TableColumn_TSOTreeLevel) = oRowContener(TableColumn_TSOTreeLevel)
                    oRow(TableColumn_TSOIdTSOCopied) = oRowContener(TableColumn_TSOIdTSOCopied)
                    oRow(TableColumn_TSONote) = oRowContener(TableColumn_TSONote)
                    'Insert the row in the correctly ordered DataTable 
                    For iDTSOContener As Integer = iIdSecurityCurrent To BddMod.oDataSetMain.Tables(TableTSOList).Rows.Count - 1
                        'compare data of each row
                        If CType(oRowContener(TableColumn_TSOIdSecurity), Integer) = CType(BddMod.oDataSetMain.Tables(TableTSOList).Rows(iDTSOContener).Item(TableColumn_TSOIdSecurity), Integer) Then
                            ' The scan resumes at the cursor. The first row of the same security
                            ' with a later date receives the new row in front of it. Example: rows
                            ' [A, B(day 5)] and a container row B(day 3) from cursor 0: step 0
                            ' moves the cursor to 1, step 1 matches, and the row is inserted at 1,
                            ' before B(day 5).
                            If CType(oRowContener(TableColumn_TSODateTx), Date) < CType(BddMod.oDataSetMain.Tables(TableTSOList).Rows(iDTSOContener).Item(TableColumn_TSODateTx), Date) Then
                                BddMod.oDataSetMain.Tables(TableTSOList).Rows.InsertAt(oRow, iIdSecurityCurrent)
                                bHaveAdded = True
                                ' After the insert, the later-dated row has moved to iDTSOContener
                                ' + 1, and the cursor points at it, so the next container row
                                ' searches from there.
                                iIdSecurityCurrent = iDTSOContener + 1
                                Exit For
                            End If
                        End If
                        ' Rows that do not match still advance the cursor, so each container row
                        ' searches only from where the previous one stopped.
                        iIdSecurityCurrent = iDTSOContener + 1
                    Next
                    ' When no later-dated row of the same security is found from the cursor
                    ' onward, the new row goes to the end of the table.
                    If bHaveAdded = False Then
                        'Insert the row in the last row 
                        BddMod.oDataSetMain.Tables(TableTSOList).Rows.Add(oRow)
                    End If
                Next

                'Calculate PNLCurrency
                Dim iTSKind_Expected As BddMod.TSKind = BddMod.TSKind.NoValueType
                Dim stAccountHolder As String = String.Empty
                ' iIdAccountCurrent starts at 0, so the holder is looked up on the first row.
                ' After that, a lookup happens only when the account changes between consecutive
                ' rows.
                Dim iIdAccountCurrent As Integer
                For Each oRowCalcul As DataRow In BddMod.oDataSetMain.Tables(TableTSOList).Rows
                    ' The stored integer status selects the calculation below. Merged rows carry
                    ' the fixed code assigned above.
                    Dim oStatus As BddMod.TSStatus = CType(CType(oRowCalcul(TableColumn_TSOStatus), Integer), BddMod.TSStatus)
                    'Update the account holder 
                    If iIdAccountCurrent <> CType(oRowCalcul(TableColumn_TSOIdAccount), Integer) Then
                        iIdAccountCurrent = CType(oRowCalcul(TableColumn_TSOIdAccount), Integer)
                        Dim oAccountData As BddMod.AccountHolder = BddMod.Get_AccountData(iIdAccountCurrent)
                        stAccountHolder = oAccountData.stNameDecrypted
                    End If
                    oRowCalcul(TableTSOAccountHolder) = stAccountHolder
                    ' For this status with value type 2 and a linked IdValue, the cumulative
                    ' quantity, PRUC and PNL are recomputed for the row's security. The account
                    ' comes from the linked transaction, and the time part of the date is dropped.
                    If oStatus = BddMod.TSStatus.TransactDone Then
                        If oRowCalcul(TableColumn_TSOValueType) IsNot DBNull.Value AndAlso CType(oRowCalcul(TableColumn_TSOValueType), Integer) = 2 Then
                            If oRowCalcul(TableColumn_TSOIdValue) IsNot DBNull.Value Then
                                Dim dQuantityCUM As Decimal = 0 'ExecQty
                                Dim dPRUC As Decimal = 0 'LastValue
                                Dim dPNLCurrency As Decimal = 0
                                Dim oAccount As BddMod.AccountHolder = BddMod.Get_AccountFromIdTransaction(CType(oRowCalcul(TableColumn_TSOIdValue), Integer), BddMod.TCorTCPorTSO.TSO, False)
                                ' The quantity, PRUC and PNL are read back from dQuantityCUM,
                                ' dPRUC and dPNLCurrency after the call and replace ValueTotal,
                                ' PriceLast and PNLCurrency.
                                BddMod.Get_TSOCalculValueTotal(CType(oRowCalcul(TableColumn_TSOIdSecurity), Integer), oAccount.iIdAccount, CType(oRowCalcul(TableColumn_TSODateTx), Date).Date, False, False, dQuantityCUM, 0, dPNLCurrency, dPRUC, Nothing)
                                oRowCalcul(TableColumn_TSOValueTotal) = dQuantityCUM
                                oRowCalcul(TableColumn_TSOPriceLast) = dPRUC
                                oRowCalcul(TableColumn_TSOPNLCurrency) = dPNLCurrency
                            End If
                        End If
                    End If
                    If oStatus = BddMod.TSStatus.TransactOffMarket Then
                        ' For this status, value type 3 with a linked IdValue takes the PNL from
                        ' the security of the linked TSO on this row's account, using the full
                        ' date and time.
                        If oRowCalcul(TableColumn_TSOValueType) IsNot DBNull.Value AndAlso CType(oRowCalcul(TableColumn_TSOValueType), Integer) = 3 AndAlso oRowCalcul(TableColumn_TSOIdValue) IsNot DBNull.Value Then
                            Dim dPNLCurrencyTransfer As Decimal = 0
                            Dim oSecurity As BddMod.SecurityStock = BddMod.Get_SecurityFromIdTSO(CType(oRowCalcul(TableColumn_TSOIdValue), Integer), True)
                            BddMod.Get_TSOCalculValueTotal(oSecurity.iIdSecurity, CType(oRowCalcul(TableColumn_TSOIdAccount), Integer), CType(oRowCalcul(TableColumn_TSODateTx), Date), True, True, 0, 0, dPNLCurrencyTransfer, 0, Nothing)
                            oRowCalcul(TableColumn_TSOPNLCurrency) = dPNLCurrencyTransfer
                        Else
                            ' Otherwise PNL is minus ValueTotal times PriceLast, rounded to as
                            ' many decimals as the Fee column holds. Example: 10 × 12.345 with Fee
                            ' 2 gives -123.45.
                            oRowCalcul(TableColumn_TSOPNLCurrency) = -Math.Round(CType(oRowCalcul(TableColumn_TSOValueTotal), Decimal) * CType(oRowCalcul(TableColumn_TSOPriceLast), Decimal), CType(oRowCalcul(TableColumn_TSOFee), Integer))
                        End If
                    End If
                    'Calculate last price of actual signed 
                    If oStatus = BddMod.TSStatus.Signed AndAlso oRowCalcul(TableColumn_TSOValueTotal) IsNot DBNull.Value AndAlso CType(oRowCalcul(TableColumn_TSOValueTotal), Decimal) > 0 AndAlso oRowCalcul(TableColumn_TSOPNLCurrency) IsNot DBNull.Value Then
                        ' A signed row with a positive total gets PriceLast = PNL / ValueTotal,
                        ' rounded to the digits given by NbDecimalDigitQuotient. Example: PNL 150
                        ' over 4 gives 37.5.
                        oRowCalcul(TableColumn_TSOPriceLast) = Math.Round((CType(oRowCalcul(TableColumn_TSOPNLCurrency), Decimal) / CType(oRowCalcul(TableColumn_TSOValueTotal), Decimal)), BddMod.NbDecimalDigitQuotient(CType(oRowCalcul(TableColumn_TSOPNLCurrency), Decimal), CType(oRowCalcul(TableColumn_TSOValueTotal), Decimal), CType(oRowCalcul(TableColumn_TSOFee), Integer)))
                    End If

                    'Calculate PNLExpected for (InProgress/WaitingForPrice/OffMarket/Done)
                    If oStatus = BddMod.TSStatus.Done OrElse oStatus = BddMod.TSStatus.InProgress OrElse oStatus = BddMod.TSStatus.WaitingForPrice OrElse oStatus = BddMod.TSStatus.OffMarket Then

                        ' The kind picks the formula, and each status inside a kind gets its own
                        ' sign convention. The non-zero guards keep every division below defined.
                        iTSKind_Expected = CType(CType(oRowCalcul(TableColumn_TSOKind), Integer), BddMod.TSKind)

                        Select Case iTSKind_Expected

                            Case BddMod.TSKind.Order

                                Select Case oStatus
                                    Case BddMod.TSStatus.Done, BddMod.TSStatus.OffMarket
                                        ' Order, Done or OffMarket: expected = PNL + ValueTotal ×
                                        ' PriceLast, and percent = (|PNL| / (ValueTotal ×
                                        ' PriceLast) − 1) × 100. Example: PNL -1100, 10 × 100
                                        ' gives -100 and 10%.
                                        If oRowCalcul(TableColumn_TSOPNLCurrency) IsNot DBNull.Value AndAlso oRowCalcul(TableColumn_TSOValueTotal) IsNot DBNull.Value AndAlso oRowCalcul(TableColumn_TSOPriceLast) IsNot DBNull.Value AndAlso CType(oRowCalcul(TableColumn_TSOValueTotal), Decimal) * CType(oRowCalcul(TableColumn_TSOPriceLast), Decimal) <> 0 Then
                                            oRowCalcul(TableColumn_TSOPNLExpected) = CType(oRowCalcul(TableColumn_TSOPNLCurrency), Decimal) + (CType(oRowCalcul(TableColumn_TSOValueTotal), Decimal) * CType(oRowCalcul(TableColumn_TSOPriceLast), Decimal))
                                            oRowCalcul(TableColumn_TSOPercentPnlExpected) = ((Math.Abs(CType(oRowCalcul(TableColumn_TSOPNLCurrency), Decimal)) / (CType(oRowCalcul(TableColumn_TSOValueTotal), Decimal) * CType(oRowCalcul(TableColumn_TSOPriceLast), Decimal))) - 1) * 100
                                        End If
                                    Case BddMod.TSStatus.InProgress
                                        ' Order, InProgress: expected = PNL − ValueTotal ×
                                        ' PriceLast, and percent = (1 − PNL / product) × 100.
                                        ' Example: PNL 1200, 10 × 100 gives 200 and -20%.
                                        If oRowCalcul(TableColumn_TSOPNLCurrency) IsNot DBNull.Value AndAlso oRowCalcul(TableColumn_TSOValueTotal) IsNot DBNull.Value AndAlso oRowCalcul(TableColumn_TSOPriceLast) IsNot DBNull.Value AndAlso CType(oRowCalcul(TableColumn_TSOValueTotal), Decimal) * CType(oRowCalcul(TableColumn_TSOPriceLast), Decimal) <> 0 Then
                                            oRowCalcul(TableColumn_TSOPNLExpected) = CType(oRowCalcul(TableColumn_TSOPNLCurrency), Decimal) - (CType(oRowCalcul(TableColumn_TSOValueTotal), Decimal) * CType(oRowCalcul(TableColumn_TSOPriceLast), Decimal))
                                            oRowCalcul(TableColumn_TSOPercentPnlExpected) = (1 - (CType(oRowCalcul(TableColumn_TSOPNLCurrency), Decimal) / (CType(oRowCalcul(TableColumn_TSOValueTotal), Decimal) * CType(oRowCalcul(TableColumn_TSOPriceLast), Decimal)))) * 100
                                        End If
                                    Case BddMod.TSStatus.WaitingForPrice
                                        ' Order, WaitingForPrice: the same as InProgress but using
                                        ' the gap between PriceLast and the signed or limit price.
                                        ' Example: 10 × (105 − 100) = 50, so PNL 60 gives 10 and
                                        ' -20%.
                                        If oRowCalcul(TableColumn_TSOPNLCurrency) IsNot DBNull.Value AndAlso oRowCalcul(TableColumn_TSOValueTotal) IsNot DBNull.Value AndAlso oRowCalcul(TableColumn_TSOPriceLast) IsNot DBNull.Value AndAlso oRowCalcul(TableColumn_TSOPriceSignedOrLimit) IsNot DBNull.Value AndAlso CType(oRowCalcul(TableColumn_TSOValueTotal), Decimal) * (CType(oRowCalcul(TableColumn_TSOPriceLast), Decimal) - CType(oRowCalcul(TableColumn_TSOPriceSignedOrLimit), Decimal)) <> 0 Then
                                            oRowCalcul(TableColumn_TSOPNLExpected) = CType(oRowCalcul(TableColumn_TSOPNLCurrency), Decimal) - (CType(oRowCalcul(TableColumn_TSOValueTotal), Decimal) * (CType(oRowCalcul(TableColumn_TSOPriceLast), Decimal) - CType(oRowCalcul(TableColumn_TSOPriceSignedOrLimit), Decimal)))
                                            oRowCalcul(TableColumn_TSOPercentPnlExpected) = (1 - (CType(oRowCalcul(TableColumn_TSOPNLCurrency), Decimal) / (CType(oRowCalcul(TableColumn_TSOValueTotal), Decimal) * (CType(oRowCalcul(TableColumn_TSOPriceLast), Decimal) - CType(oRowCalcul(TableColumn_TSOPriceSignedOrLimit), Decimal))))) * 100
                                        End If
                                End Select

                            Case BddMod.TSKind.TransactList

                                ' TransactList uses a base of ValueTotal × PriceSignedOrLimit ×
                                ' PriceLast / 100 plus the manual fee. Example: 10 × 50 × 98 / 100
                                ' + 5 = 495.
                                If oRowCalcul(TableColumn_TSOPNLCurrency) IsNot DBNull.Value AndAlso oRowCalcul(TableColumn_TSOValueTotal) IsNot DBNull.Value AndAlso oRowCalcul(TableColumn_TSOPriceLast) IsNot DBNull.Value AndAlso oRowCalcul(TableColumn_TSOPriceSignedOrLimit) IsNot DBNull.Value AndAlso CType(oRowCalcul(TableColumn_TSOValueTotal), Decimal) * CType(oRowCalcul(TableColumn_TSOPriceSignedOrLimit), Decimal) * CType(oRowCalcul(TableColumn_TSOPriceLast), Decimal) <> 0 Then

                                    Dim dFeeManual As Decimal = 0
                                    ' A missing manual fee counts as 0 in the base.
                                    If oRowCalcul(TableColumn_TSOFeeManual) IsNot DBNull.Value Then
                                        dFeeManual = CType(oRowCalcul(TableColumn_TSOFeeManual), Decimal)
                                    End If

                                    Select Case oStatus
                                        Case BddMod.TSStatus.Done 'Done (Pnl lastPriceManual (with CorPfees)) 
                                            ' Done adds the base to PNL, and the percentage
                                            ' compares |PNL| to the base. Example: PNL -544.5 with
                                            ' base 495 gives -49.5 and 10%.
                                            oRowCalcul(TableColumn_TSOPNLExpected) = CType(oRowCalcul(TableColumn_TSOPNLCurrency), Decimal) + (((CType(oRowCalcul(TableColumn_TSOValueTotal), Decimal) * CType(oRowCalcul(TableColumn_TSOPriceSignedOrLimit), Decimal) * CType(oRowCalcul(TableColumn_TSOPriceLast), Decimal)) / 100) + dFeeManual)
                                            oRowCalcul(TableColumn_TSOPercentPnlExpected) = ((Math.Abs(CType(oRowCalcul(TableColumn_TSOPNLCurrency), Decimal)) / (((CType(oRowCalcul(TableColumn_TSOValueTotal), Decimal) * CType(oRowCalcul(TableColumn_TSOPriceSignedOrLimit), Decimal) * CType(oRowCalcul(TableColumn_TSOPriceLast), Decimal)) / 100) + dFeeManual)) - 1) * 100

                                        Case BddMod.TSStatus.InProgress '(Pnl lastPriceManual (with CorPfees, InProgress)) 
                                            ' InProgress subtracts the base from PNL, and the
                                            ' percentage is 1 minus PNL over the base, times 100.
                                            oRowCalcul(TableColumn_TSOPNLExpected) = CType(oRowCalcul(TableColumn_TSOPNLCurrency), Decimal) - (((CType(oRowCalcul(TableColumn_TSOValueTotal), Decimal) * CType(oRowCalcul(TableColumn_TSOPriceSignedOrLimit), Decimal) * CType(oRowCalcul(TableColumn_TSOPriceLast), Decimal)) / 100) + dFeeManual)
                                            oRowCalcul(TableColumn_TSOPercentPnlExpected) = (1 - (CType(oRowCalcul(TableColumn_TSOPNLCurrency), Decimal) / (((CType(oRowCalcul(TableColumn_TSOValueTotal), Decimal) * CType(oRowCalcul(TableColumn_TSOPriceSignedOrLimit), Decimal) * CType(oRowCalcul(TableColumn_TSOPriceLast), Decimal)) / 100) + dFeeManual))) * 100

                                    End Select
                                End If

                            Case BddMod.TSKind.OffMarket

                                If oRowCalcul(TableColumn_TSOValueTotal) IsNot DBNull.Value AndAlso oRowCalcul(TableColumn_TSOPriceLast) IsNot DBNull.Value Then
                                    ' OffMarket kind only overwrites PNLCurrency with minus
                                    ' ValueTotal × PriceLast, without rounding, replacing any
                                    ' value set earlier in this iteration. No expected values are
                                    ' set.
                                    oRowCalcul(TableColumn_TSOPNLCurrency) = -CType(oRowCalcul(TableColumn_TSOValueTotal), Decimal) * CType(oRowCalcul(TableColumn_TSOPriceLast), Decimal)
                                End If

                        End Select
                    End If

                    'RASC Inlist 
                    If oStatus = BddMod.TSStatus.Rasc Then
                        ' For this status the expected PNL is simply the row's PNLCurrency.
                        oRowCalcul(TableColumn_TSOPNLExpected) = CType(oRowCalcul(TableColumn_TSOPNLCurrency), Decimal)
                    End If
                Next

                'Restore the rows shown
                If Not stFilter = String.Empty Then
                    ' The condition saved before the reload marks the same ids as shown again, so
                    ' the user's selection survives the refresh.
                    Dim oRowsT As DataRow() = BddMod.oDataSetMain.Tables(TableTSOList).Select(stFilter)
                    For Each oRowT As DataRow In oRowsT
                        oRowT(TableTSOShow) = True
                    Next
                End If

                ' The finished table is handed to TSOUpdateGrid together with the security tree,
                ' which may be Nothing.
                TSOUpdateGrid(treeviewSecurity)

            End If

        Catch ex As Exception

            ' Same handling as in NbDecimal: the error is shown in a dialog and the grid update is
            ' skipped.
            BddMod.oMsg.ShowDialog(ex.Message + Environment.NewLine + ex.StackTrace, ReadI("Mod23", "MsgTitle500"), MessageBoxButtons.OK, MessageBoxIcon.None)

        End Try

    End Sub

#End Region

End Class
