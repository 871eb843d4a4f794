' The tree grid of the portfolio statement (F_StatePF.ControlLoadMain): built, translated, styled, filled from the
' securities' transactions that SecurityTSLoad puts in the table "tsportfolio_tmp" (one row a transaction, its
' security in "securityid", its account in "idaccount"), and valued at the reference date. Level 1 is the
' portfolio, level 2 its accounts, level 3 the securities of an account (the levels Ctr_TGV_CellContentClick reads).

''' <summary>The default column setting of the portfolio grid (TGV_BuildTGVPortFolio, 11 columns), one entry a column: visible;display index;width;minimum width;frozen.</summary>
Friend Module ColumnDefault
    Friend ReadOnly StatePortFolio As String = "True;0;220;5;True|True;1;45;5;False|True;2;90;5;False|True;3;90;5;False|True;4;80;5;False|True;5;100;5;False|True;6;60;5;False|True;7;100;5;False|True;8;60;5;False|True;9;80;5;False|True;10;60;5;False"
End Module

Friend Module StatePFGrid

    ''' <summary>The amount columns after the tree column and the currency, in order.</summary>
    Private ReadOnly astAmountColumns As String() = {"PFGridBuyAmount", "PFGridSellAmount", "PFGridCoupon", Translate_PFGridMktValue, Translate_PFGridPercentOK,
                                                     Translate_PFGridMktValueEval, Translate_PFGridPercentEval, Translate_PFGridPerfYTD, Translate_PFGridWeight}
    ''' <summary>The columns whose values are summed from the sub-nodes (the percentages are shares, written by TGV_BuildTotalFromNodes).</summary>
    Private ReadOnly astSumColumns As String() = {"PFGridBuyAmount", "PFGridSellAmount", "PFGridCoupon", Translate_PFGridMktValue, Translate_PFGridMktValueEval, Translate_PFGridPerfYTD}

    ''' <summary>The grid: the tree column (the label that a click opens), the currency and the amount columns.</summary>
    Friend Function TGV_BuildTGVPortFolio() As AdvancedDataGridView.TreeGridView
        Dim oTGV As New AdvancedDataGridView.TreeGridView With {.BorderStyle = BorderStyle.None, .Dock = DockStyle.Fill, .AllowUserToAddRows = False, .AllowUserToDeleteRows = False,
            .AllowUserToOrderColumns = True, .ReadOnly = True, .MultiSelect = True, .RowHeadersWidth = 21, .ShowLines = False,
            .ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.AutoSize}
        oTGV.ColumnHeadersDefaultCellStyle.WrapMode = DataGridViewTriState.True
        oTGV.Columns.Add(New AdvancedDataGridView.TreeGridColumn With {.Name = "PFGridLabel", .ReadOnly = True})
        oTGV.Columns.Add(New DataGridViewTextBoxColumn With {.Name = "PFGridCurrency", .ReadOnly = True})
        oTGV.Columns(1).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        For Each stName As String In astAmountColumns
            Dim oColumn As New DataGridViewTextBoxColumn With {.Name = stName, .ReadOnly = True}
            oColumn.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            oColumn.DefaultCellStyle.Format = "N2"
            oTGV.Columns.Add(oColumn)
        Next
        Presentation_TGV_PortFolio(oTGV)
        Return oTGV
    End Function

    ''' <summary>The headers of the grid's columns (text key "PFGrid_" and the column's name).</summary>
    Friend Sub Translate_TGV_PortFolio(ByVal oTGV As AdvancedDataGridView.TreeGridView)
        For Each oColumn As DataGridViewColumn In oTGV.Columns
            oColumn.HeaderText = oRM.GetString("PFGrid_" & oColumn.Name)
        Next
    End Sub

    ''' <summary>The look of the grid: the program's font and colours, the shares in the value colour.</summary>
    Friend Sub Presentation_TGV_PortFolio(ByVal oTGV As AdvancedDataGridView.TreeGridView)
        oTGV.Font = oFontMain
        oTGV.ForeColor = GesFineBdd.ColorText
        oTGV.BackgroundColor = GesFineBdd.ColorBackDark
        For Each stName As String In {Translate_PFGridPercentOK, Translate_PFGridPercentEval, Translate_PFGridWeight}
            oTGV.Columns(stName).DefaultCellStyle.ForeColor = GesFineBdd.ColorTextValueDark
        Next
    End Sub

    ''' <summary>
    ''' Builds the nodes from the rows of stTable: the portfolio (in the currency stCloseCP), under it one node an
    ''' account (only the accounts of oFilter when it lists some), under each account one node a security (its
    ''' structure from oSecurityStock). The tags carry the account and the security that a click opens.
    ''' </summary>
    Friend Sub TGV_BuildTreePortFolio(ByVal oTGV As AdvancedDataGridView.TreeGridView, ByVal oNodes As AdvancedDataGridView.TreeGridNodeCollection, ByVal stTable As String,
                                      ByVal stCloseCP As String, ByVal oSecurityStock() As SecurityStock, ByVal oFilter As ArrayList)
        If Not oDataSetMain.Tables.Contains(stTable) Then Exit Sub
        Dim oTable As DataTable = oDataSetMain.Tables(stTable)
        If Not oTable.Columns.Contains("securityid") OrElse Not oTable.Columns.Contains("idaccount") OrElse oTable.Rows.Count = 0 Then Exit Sub
        Dim oRoot As AdvancedDataGridView.TreeGridNode = oNodes.Add(oRM.GetString("gdw_portfolio"), stCloseCP)
        oRoot.Tag = New TSTag
        For Each oRow As DataRow In oTable.Select(String.Empty, "idaccount, securityid")
            Dim iAccount As Integer = CInt(oRow("idaccount")), iSecurity As Integer = CInt(oRow("securityid"))
            If oFilter IsNot Nothing AndAlso oFilter.Count > 0 AndAlso Not oFilter.Cast(Of Object()).Any(Function(o) CInt(o(0)) = iAccount) Then Continue For
            Dim oAccountNode As AdvancedDataGridView.TreeGridNode = Get_ChildNode(oRoot.Nodes, iAccount, False)
            If oAccountNode Is Nothing Then
                Dim oTag As New TSTag With {.strAccount = Get_AccountData(iAccount)}
                oTag.strAccount.iIdAccount = iAccount
                oAccountNode = oRoot.Nodes.Add(oTag.strAccount.stNameDecrypted, oTag.strAccount.stCurrency)
                oAccountNode.Tag = oTag
            End If
            If Get_ChildNode(oAccountNode.Nodes, iSecurity, True) IsNot Nothing Then Continue For
            Dim oSecurityTag As TSTag = CType(oAccountNode.Tag, TSTag)
            oSecurityTag.strSecurity = New SecurityStock With {.iIdSecurity = iSecurity, .stName = CStr(iSecurity)}
            If oSecurityStock IsNot Nothing Then
                For Each oSecurity As SecurityStock In oSecurityStock
                    If oSecurity.iIdSecurity = iSecurity Then oSecurityTag.strSecurity = oSecurity
                Next
            End If
            oAccountNode.Nodes.Add(oSecurityTag.strSecurity.stName, oSecurityTag.strSecurity.stCurrency).Tag = oSecurityTag
        Next
    End Sub

    ''' <summary>The node of oNodes whose tag is the account (or, bSecurity, the security) iId; Nothing when none.</summary>
    Private Function Get_ChildNode(ByVal oNodes As AdvancedDataGridView.TreeGridNodeCollection, ByVal iId As Integer, ByVal bSecurity As Boolean) As AdvancedDataGridView.TreeGridNode
        For Each oNode As AdvancedDataGridView.TreeGridNode In oNodes
            Dim oTag As TSTag = CType(oNode.Tag, TSTag)
            If If(bSecurity, oTag.strSecurity.iIdSecurity, oTag.strAccount.iIdAccount) = iId Then Return oNode
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Values the nodes of level iLevel. A security (level 3, with bCalculSecurity) from its transactions of stTable
    ''' at dDate: the amounts bought, sold and received as coupons from its rows, the market value and the change since
    ''' the end of last year through SecurityTSCalcul; an account or the portfolio from the sums of its sub-nodes.
    ''' </summary>
    Friend Sub TGV_CalculPortFolioRegroup1(ByVal oTGV As AdvancedDataGridView.TreeGridView, ByVal oNodes As AdvancedDataGridView.TreeGridNodeCollection, ByVal iLevel As Integer, ByVal dDate As Date,
                                           ByVal stTable As String, ByVal stTableSplit As String, ByVal bCalculSecurity As Boolean, ByVal bNew As Boolean)
        For Each oNode As AdvancedDataGridView.TreeGridNode In oNodes
            If oNode.Level < iLevel Then
                TGV_CalculPortFolioRegroup1(oTGV, oNode.Nodes, iLevel, dDate, stTable, stTableSplit, bCalculSecurity, bNew)
                Continue For
            End If
            If oNode.Level <> iLevel Then Continue For
            Dim oTag As TSTag = CType(oNode.Tag, TSTag)
            If oNode.HasChildren Then
                oTag.strTS = New TSTransaction
                oTag.dcCoupon = 0
                oTag.dcSumDivisorToAnnualIndicator = 0
                For Each stName As String In astSumColumns
                    Dim dcSum As Decimal = 0
                    For Each oChild As AdvancedDataGridView.TreeGridNode In oNode.Nodes
                        If oChild.Cells(oTGV.Columns(stName).Index).Value IsNot Nothing Then dcSum += CDec(oChild.Cells(oTGV.Columns(stName).Index).Value)
                    Next
                    oNode.Cells(oTGV.Columns(stName).Index).Value = dcSum
                Next
                For Each oChild As AdvancedDataGridView.TreeGridNode In oNode.Nodes
                    Dim oChildTag As TSTag = CType(oChild.Tag, TSTag)
                    oTag.strTS.dcBuyAmount += oChildTag.strTS.dcBuyAmount
                    oTag.strTS.dcSellAmount += oChildTag.strTS.dcSellAmount
                    oTag.dcCoupon += oChildTag.dcCoupon
                    oTag.dcSumDivisorToAnnualIndicator += oChildTag.dcSumDivisorToAnnualIndicator
                    oTag.strAccount.iNbDecimalMax = Math.Max(oTag.strAccount.iNbDecimalMax, oChildTag.strAccount.iNbDecimalMax)
                    oTag.strAccount.iNbDecimalDisplay = Math.Max(oTag.strAccount.iNbDecimalDisplay, oChildTag.strAccount.iNbDecimalDisplay)
                Next
            ElseIf iLevel = 3 AndAlso bCalculSecurity AndAlso oDataSetMain.Tables.Contains(stTable) Then
                Dim oRows() As DataRow = oDataSetMain.Tables(stTable).Select("idaccount = " & oTag.strAccount.iIdAccount & " AND securityid = " & oTag.strSecurity.iIdSecurity)
                Dim dcBuy As Decimal = 0, dcSell As Decimal = 0, dcCoupon As Decimal = 0, dcNb, dcValue, dcAverage, dcPrice, dcDay, dcPerfYTD, dcUnused As Decimal
                ' SecurityTSCalcul's slots: dc2 the quantity held, dc4 its value, dc6 the unit cost, dc8 the price,
                ' dc11 the change of the value over a day, dc13 since the end of last year (amounts: F_StatePF sums them).
                SecurityTSCalcul(oRows, False, stTableSplit, dDate, dcUnused, dcNb, dcUnused, dcValue, dcUnused, dcAverage, dcUnused, dcPrice, dcUnused, dcUnused, dcDay, dcUnused, dcPerfYTD, dcUnused)
                For Each oRow As DataRow In oRows
                    Select Case CInt(oRow("Status"))
                        Case TSStatus.Buy, TSStatus.Costs : dcBuy += CDec(oRow("Amount"))
                        Case TSStatus.Sell : dcSell += CDec(oRow("Amount"))
                        Case TSStatus.Dividend_Cash : dcCoupon += CDec(oRow("Amount"))
                    End Select
                Next
                Dim dcDivisor As Decimal = 0
                Dim dcMarket As Decimal = dcValue, dcValueRef As Decimal = dcValue
                oTag.strTS.dcBuyAmount = dcBuy
                oTag.strTS.dcSellAmount = dcSell
                oTag.dcCoupon = dcCoupon
                oTag.dcSumDivisorToAnnualIndicator = dcDivisor
                Dim aoValues As Object() = {dcBuy, dcSell, dcCoupon, dcMarket, dcValueRef, dcPerfYTD}
                For i As Integer = 0 To astSumColumns.Length - 1
                    oNode.Cells(oTGV.Columns(astSumColumns(i)).Index).Value = aoValues(i)
                Next
            End If
            oNode.Tag = oTag
        Next
    End Sub

End Module
