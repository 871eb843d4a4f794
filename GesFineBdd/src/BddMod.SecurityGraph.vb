Imports System.Data.SQLite
' Members only 022_MainSecurityGraph (security charts, followed securities, price and gain dialogs) asks for.
Partial Public Module BddMod

    ''' <summary>How the panes of a security chart are laid out.</summary>
    Public Enum PGraphType
        Separated
        Merged
    End Enum

    ''' <summary>The moving averages and bands drawn on the price pane (indicator combos of the chart).</summary>
    Public Enum PGraphIndicator
        None
        SMA
        EMA
        BollingerBand
        HIC
    End Enum

    ''' <summary>The other panes of the chart (other and comparison combos).</summary>
    Public Enum PGraphOther
        None
        Volume
        RSI
        MACD
        Stochastic
        Momentum
        CCI
        SMA
        Div
        PE
        PP
        SP
        ST
        TM
        ' F_SGraph.IndicatorDrawing: on-balance volume and the transactions pane.
        OBV
        Trans
    End Enum

    ''' <summary>How the followed-securities tree is grouped (the order of the grouping combo).</summary>
    Public Enum TSGroupingBy
        TagAccount
        TagAccountCategory
        TagAccountDevise
        TagSecurityCategory
    End Enum

    ''' <summary>The kinds of computed tables of a security window (oDataSetMain table name prefixes).</summary>
    Public Enum ReportNameType
        ComputeSecurity
        System
        Stock
        AnalyseIndicatorMedium
        Operation
        AnalyseCycle
        AnalyseCyclePattern
        AnalyseCycleRate
        AnalyseCycleRateBackTest
        AnalyseCsSlMsLg
        AnalyseCtSgMsLg
        AnalyseCtSlMsLg
    End Enum

    ''' <summary>The oDataSetMain table name prefix of a kind of computed table.</summary>
    Public Function ReportName(ByVal oType As ReportNameType) As String
        Return "Report_" & oType.ToString()
    End Function

    ''' <summary>One daily price of a security (the manual price dialog F_SP).</summary>
    Public Structure Price
        Public iIdSecurity As Integer
        Public dDate As Date
        Public dbOpen As Decimal
        Public dbHigh As Decimal
        Public dbLow As Decimal
        Public dbClose As Decimal
        Public dbVolume As Decimal
        Public bNeedUpdateData As Boolean
    End Structure

    ' The names 022 reads for its settings sections and keys, its defaults, other plug-ins and their routines. The
    ' library that held them is not here: these hidden names have no number, so each holds its own name as its text.
    Public Const CstClassCls_Global As String = "CstClassCls_Global"
    Public Const CstF_CG As String = "CstF_CG"
    Public Const CstFunctionRefreshFormsPluginUsed As String = "CstFunctionRefreshFormsPluginUsed"
    Public Const CstFunction_GetF_CG As String = "CstFunction_GetF_CG"
    Public Const CstFunction_SetF_CG As String = "CstFunction_SetF_CG"
    Public Const CstInterface_ModificationOccured As String = "CstInterface_ModificationOccured"
    Public Const CstTSIndicatorDefault_BOLL As String = "CstTSIndicatorDefault_BOLL"
    Public Const CstTSIndicatorDefault_DUREE As String = "CstTSIndicatorDefault_DUREE"
    Public Const CstTSIndicatorDefault_FILMOY As String = "CstTSIndicatorDefault_FILMOY"
    Public Const CstTSIndicatorDefault_GAP As String = "CstTSIndicatorDefault_GAP"
    Public Const CstTSIndicatorDefault_IDNAT As String = "CstTSIndicatorDefault_IDNAT"
    Public Const CstTSIndicatorDefault_IDPROG As String = "CstTSIndicatorDefault_IDPROG"
    Public Const CstTSIndicatorDefault_MACD As String = "CstTSIndicatorDefault_MACD"
    Public Const CstTSIndicatorDefault_MAREL As String = "CstTSIndicatorDefault_MAREL"
    Public Const CstTSIndicatorDefault_MMC As String = "CstTSIndicatorDefault_MMC"
    Public Const CstTSIndicatorDefault_MML As String = "CstTSIndicatorDefault_MML"
    Public Const CstTSIndicatorDefault_MMS As String = "CstTSIndicatorDefault_MMS"
    Public Const CstTSIndicatorDefault_PER As String = "CstTSIndicatorDefault_PER"
    Public Const CstTSIndicatorDefault_PRICE As String = "CstTSIndicatorDefault_PRICE"
    Public Const CstTSIndicatorDefault_PmP As String = "CstTSIndicatorDefault_PmP"
    Public Const CstTSIndicatorDefault_RSI As String = "CstTSIndicatorDefault_RSI"
    Public Const CstTSIndicatorDefault_STOCH As String = "CstTSIndicatorDefault_STOCH"
    Public Const CstTSIndicatorDefault_STOP As String = "CstTSIndicatorDefault_STOP"
    Public Const CstTSIndicatorDefault_TARGET As String = "CstTSIndicatorDefault_TARGET"
    Public Const CstTSIndicatorDefault_VOLMOY As String = "CstTSIndicatorDefault_VOLMOY"
    Public Const CstTSIndicatorDefault_VOLMOYPER As String = "CstTSIndicatorDefault_VOLMOYPER"
    Public Const FollowedSecurityGraphForm As String = "FollowedSecurityGraphForm"
    Public Const GN_ShadowCopy_PathPrefix As String = "GN_ShadowCopy_PathPrefix"
    Public Const GSF_Edit_About As String = "GSF_Edit_About"
    Public Const GSF_TradCharge As String = "GSF_TradCharge"
    Public Const GSF_TradPrice As String = "GSF_TradPrice"
    Public Const GSF_TradSale As String = "GSF_TradSale"
    Public Const GSF_Up1 As String = "GSF_Up1"
    Public Const GSM_BddYes As String = "GSM_BddYes"
    Public Const GS_ShadowCopy_BddLib As String = "GS_ShadowCopy_BddLib"
    Public Const G_STR As String = "G_STR"
    Public Const G_STR_RS As String = "G_STR_RS"
    Public Const G_STR_RS1 As String = "G_STR_RS1"
    Public Const G_STR_RS4 As String = "G_STR_RS4"
    Public Const G_STR_RS7 As String = "G_STR_RS7"
    Public Const OK_Cancel As String = "OK_Cancel"
    Public Const C_StringTab As String = "C_StringTab"
    Public Const PlugIn_SecuritySelect_Name As String = "PlugIn_SecuritySelect_Name"
    Public Const STR_AccountBank As String = "STR_AccountBank"
    Public Const STR_AccountPositions As String = "STR_AccountPositions"
    Public Const STR_Bank As String = "STR_Bank"
    Public Const STR_CurrentMonthPerf As String = "STR_CurrentMonthPerf"
    Public Const STR_GraphSecurity As String = "STR_GraphSecurity"
    Public Const STR_GraphSecurityXml As String = "STR_GraphSecurityXml"
    Public Const STR_PastMonthPerf As String = "STR_PastMonthPerf"
    Public Const STR_Setting As String = "STR_Setting"
    Public Const STR_UNDERSCORE_CH As String = "STR_UNDERSCORE_CH"
    Public Const SubNode_Columns_TGV_S_Followed_TS As String = "SubNode_Columns_TGV_S_Followed_TS"
    Public Const SubNode_Splitter1_DisplayGraphInHideKey As String = "SubNode_Splitter1_DisplayGraphInHideKey"
    Public Const SubNode_Splitter1_DisplayTableTSInHideKey As String = "SubNode_Splitter1_DisplayTableTSInHideKey"
    Public Const SubNode_Splitter1_DistanceKey As String = "SubNode_Splitter1_DistanceKey"
    Public Const TableBdd_SecurityGraphlist As String = "TableBdd_SecurityGraphlist"
    Public Const sClassName_BlueBudgetGraph As String = "sClassName_BlueBudgetGraph"
    Public Const sDllName_BlueBudgetGraph As String = "sDllName_BlueBudgetGraph"
    Public Const sXmlKey_DisplayWithoutGraph As String = "sXmlKey_DisplayWithoutGraph"
    Public Const sXmlKey_DisplayWithoutTS As String = "sXmlKey_DisplayWithoutTS"
    Public Const sXmlKey_LastIdDisplaySpliter As String = "sXmlKey_LastIdDisplaySpliter"
    Public Const sXmlKey_LastIdDisplaySpliterSGraph As String = "sXmlKey_LastIdDisplaySpliterSGraph"
    Public Const sXmlKey_bSecurityFollowedShowAlert As String = "sXmlKey_bSecurityFollowedShowAlert"
    Public Const sXmlKey_bSecurityFollowedShowOperation As String = "sXmlKey_bSecurityFollowedShowOperation"
    Public Const sXmlKey_bSecurityFollowedShowStep As String = "sXmlKey_bSecurityFollowedShowStep"
    Public Const sXmlKey_bSecurityFollowedShowTips As String = "sXmlKey_bSecurityFollowedShowTips"
    Public Const sXmlSubKey_Settings As String = "sXmlSubKey_Settings"
    Public Const strTagFGNColumnsTS As String = "strTagFGNColumnsTS"
    Public Const strTagFGNCustomerDepositary As String = "strTagFGNCustomerDepositary"
    Public Const strTagFGNCustomerPortfolio As String = "strTagFGNCustomerPortfolio"
    Public Const strTagFGND As String = "strTagFGND"
    Public Const strTagFGNDateMaxDefault As String = "strTagFGNDateMaxDefault"
    Public Const strTagFGNDateMinDefault As String = "strTagFGNDateMinDefault"
    Public Const strTagFGNDisplayWithoutGraph As String = "strTagFGNDisplayWithoutGraph"
    Public Const strTagFGNDisplayWithoutIndicator As String = "strTagFGNDisplayWithoutIndicator"
    Public Const strTagFGNDisplayWithoutTS As String = "strTagFGNDisplayWithoutTS"
    Public Const strTagFGNFilterPortfolio As String = "strTagFGNFilterPortfolio"
    Public Const strTagFGNFilterSecurity As String = "strTagFGNFilterSecurity"
    Public Const strTagFGNFollowGraphColumns As String = "strTagFGNFollowGraphColumns"
    Public Const strTagFGNForceWithCustomerPortfolio As String = "strTagFGNForceWithCustomerPortfolio"
    Public Const strTagFGNFormatDate As String = "strTagFGNFormatDate"
    Public Const strTagFGNGraphHeightSplit As String = "strTagFGNGraphHeightSplit"
    Public Const strTagFGNGraphWithCrossHair As String = "strTagFGNGraphWithCrossHair"
    Public Const strTagFGNGraphWithGrid As String = "strTagFGNGraphWithGrid"
    Public Const strTagFGNGraphWithLegend As String = "strTagFGNGraphWithLegend"
    Public Const strTagFGNIndicatorChecked As String = "strTagFGNIndicatorChecked"
    Public Const strTagFGNPercentHeightSplitDisplay1 As String = "strTagFGNPercentHeightSplitDisplay1"
    Public Const strTagFGNTimeDefault As String = "strTagFGNTimeDefault"
    Public Const strTagHelpNamespace_MainSecurityManage As String = "strTagHelpNamespace_MainSecurityManage"
    Public Const strTagSecurityGrahPluginListSelected As String = "strTagSecurityGrahPluginListSelected"
    Public Const strTagSecurityGraphRanking As String = "strTagSecurityGraphRanking"
    Public Const strTagSelectedCombo As String = "strTagSelectedCombo"
    Public Const strTagSelectedCombobox As String = "strTagSelectedCombobox"
    Public Const strTagSelectedDateMax As String = "strTagSelectedDateMax"
    Public Const strTagSelectedDateMin As String = "strTagSelectedDateMin"
    Public Const strTagSelectedDatePicker1 As String = "strTagSelectedDatePicker1"
    Public Const strTagSelectedDatePicker2 As String = "strTagSelectedDatePicker2"
    Public Const strTagSelectedStop As String = "strTagSelectedStop"
    Public Const strTagSelectedTarget As String = "strTagSelectedTarget"
    Public Const ClassNameSecurityManage As String = "ClassNameSecurityManage"
    Public Const StrLibSecurityManage As String = "StrLibSecurityManage"

    ''' <summary>Decimal places of the graph settings (read from the graph plug-in by F_SFollow).</summary>
    Public A_NbDecimalMax As Integer = 2
    Public A_NbDecimalDisplay As Integer = 2
    ''' <summary>False while a row is re-selected from code, so that the grid keeps its selection when it loses focus.</summary>
    Public bDeSelectOnLostFocusMain As Boolean = True
    ''' <summary>Suffixes and keys of the computed security tables and settings (hidden names: each holds its own name).</summary>
    Public Const strTextGeneric As String = "strTextGeneric"
    Public Const ReportCopy As String = "ReportCopy"
    Public Const bTextGraphLoad As String = "bTextGraphLoad"
    Public Const DGVParameterColumn As String = "DGVParameterColumn"
    Public NotInheritable Class XmlBddDocPlugin
        Public Const HelpFileName As String = "HelpFileName"
    End Class

    ''' <summary>Fills oComboBox with an enum's members (value: the member; text: "Enum_Member", else its name), iSelected selected (the first when out of range).</summary>
    Private Sub Fill_EnumCombo(ByVal oComboBox As ComboBox, ByVal oEnum As Type, ByVal iSelected As Integer, ByRef bInProgress As Boolean)
        Dim oTable As New DataTable
        oTable.Columns.Add("Value", GetType(Integer))
        oTable.Columns.Add("Text", GetType(String))
        For Each oValue As Object In [Enum].GetValues(oEnum)
            oTable.Rows.Add(CInt(oValue), If(oRM.GetString(oEnum.Name & "_" & oValue.ToString()), oValue.ToString()))
        Next
        bInProgress = True
        Try
            oComboBox.DataSource = Nothing
            oComboBox.DisplayMember = "Text"
            oComboBox.ValueMember = "Value"
            oComboBox.DataSource = oTable
            oComboBox.SelectedIndex = If(iSelected >= 0 AndAlso iSelected < oTable.Rows.Count, iSelected, 0)
        Finally
            bInProgress = False
        End Try
    End Sub

    ''' <summary>Fills the grouping combo of the followed-securities tree with its texts (the tree's first header shows the selected one).</summary>
    Public Sub Get_TSGroupingByCombo(ByVal oComboBox As ComboBox, ByVal iSelected As Integer, ByRef bInProgress As Boolean)
        bInProgress = True
        Try
            oComboBox.Items.Clear()
            For Each stName As String In [Enum].GetNames(GetType(TSGroupingBy))
                oComboBox.Items.Add(If(oRM.GetString("TSGroupingBy_" & stName), stName))
            Next
            oComboBox.SelectedIndex = If(iSelected >= 0 AndAlso iSelected < oComboBox.Items.Count, iSelected, 0)
        Finally
            bInProgress = False
        End Try
    End Sub
    Public Sub Get_PriceGraphDisplayCombo(ByVal oComboBox As ComboBox, ByVal stName As String, ByVal oSelected As PGraphType, ByRef bInProgress As Boolean)
        oComboBox.Name = stName
        Fill_EnumCombo(oComboBox, GetType(PGraphType), oSelected, bInProgress)
    End Sub
    Public Sub Get_PriceGraphTypeCombo(ByVal oComboBox As ComboBox, ByVal stName As String, ByVal oSelected As PGraphType, ByRef bInProgress As Boolean)
        oComboBox.Name = stName
        Fill_EnumCombo(oComboBox, GetType(PGraphType), oSelected, bInProgress)
    End Sub
    Public Sub Get_PriceGraphIndicatorCombo(ByVal oComboBox As ComboBox, ByVal stName As String, ByVal oSelected As PGraphIndicator, ByRef bInProgress As Boolean)
        oComboBox.Name = stName
        Fill_EnumCombo(oComboBox, GetType(PGraphIndicator), oSelected, bInProgress)
    End Sub
    Public Sub Get_PriceGraphOtherCombo(ByVal oComboBox As ComboBox, ByVal stName As String, ByVal oSelected As PGraphOther, ByRef bInProgress As Boolean)
        oComboBox.Name = stName
        Fill_EnumCombo(oComboBox, GetType(PGraphOther), oSelected, bInProgress)
    End Sub

    ''' <summary>Shows or hides the upper panel (the graph) of a followed-securities split, keeping the distance to restore.</summary>
    Public Sub Btn_Zone2_Click(ByVal oSplit As SplitContainer, ByRef bWithoutGraph As Boolean, ByRef bWithoutTS As Boolean, ByRef iDistance As Integer, ByVal bSetDistance As Boolean, ByRef bGlobalInProgress As Boolean)
        If Not bWithoutGraph Then iDistance = oSplit.SplitterDistance
        bWithoutGraph = Not bWithoutGraph
        Display_Zone12(oSplit, bWithoutGraph, bWithoutTS, iDistance, bSetDistance, bGlobalInProgress)
    End Sub

    ''' <summary>The price of a price-table row (columns iIdSecurity, dDate, dbOpen, dbHigh, dbLow, dbClose, dbVolume).</summary>
    Public Function Get_PriceStructureFromDataRow(ByVal oRow As DataRow) As Price
        Dim oPrice As New Price
        oPrice.iIdSecurity = CInt(oRow("iIdSecurity"))
        oPrice.dDate = FormatDate_BddToDate(oRow("dDate").ToString())
        oPrice.dbOpen = CDec(oRow("dbOpen"))
        oPrice.dbHigh = CDec(oRow("dbHigh"))
        oPrice.dbLow = CDec(oRow("dbLow"))
        oPrice.dbClose = CDec(oRow("dbClose"))
        oPrice.dbVolume = CDec(oRow("dbVolume"))
        Return oPrice
    End Function

    ''' <summary>Inserts a price into the price table (named by the text DBTPrice); returns the new row's id, or an empty string when nothing was inserted.</summary>
    Public Function Add_Price(ByVal oPrice As Price, ByVal bShowError As Boolean) As String
        Dim stTable As String = oRM.GetString("DBTPrice")
        Dim oParams As New List(Of SQLiteParameter) From {
            New SQLiteParameter("@id", oPrice.iIdSecurity), New SQLiteParameter("@d", FormatDate_DateToBdd(oPrice.dDate)),
            New SQLiteParameter("@o", oPrice.dbOpen), New SQLiteParameter("@h", oPrice.dbHigh), New SQLiteParameter("@l", oPrice.dbLow),
            New SQLiteParameter("@c", oPrice.dbClose), New SQLiteParameter("@v", oPrice.dbVolume)}
        Using oCmd As New SQLiteCommand("INSERT INTO " & stTable & " (iIdSecurity, dDate, dbOpen, dbHigh, dbLow, dbClose, dbVolume) VALUES (@id, @d, @o, @h, @l, @c, @v); SELECT last_insert_rowid();", oConnection)
            oCmd.Parameters.AddRange(oParams.ToArray())
            Try
                Return Convert.ToString(oCmd.ExecuteScalar())
            Catch ex As Exception
                If bShowError Then oMsg.ShowDialog(ex.Message, stTable, MessageBoxButtons.OK, MessageBoxIcon.None)
                Return String.Empty
            End Try
        End Using
    End Function

    ''' <summary>
    ''' Builds the nodes of the followed-securities tree of oSecurity from its transactions (the rows of stTable, else
    ''' TransactionSecurityOrigin) at dDate: one node an account (TagAccount), under its currency (TagAccountDevise) or
    ''' under the security (the categories, which no table holds). Their TSTag carries the amounts TGV_CalculTSOp1 shows.
    ''' </summary>
    Public Sub TGV_BuildTreeTSFollowed(ByVal oTGV As AdvancedDataGridView.TreeGridView, ByVal oNodes As AdvancedDataGridView.TreeGridNodeCollection, ByVal eGroupingBy As TSGroupingBy,
                                       ByVal dDate As Date, ByVal oSecurity As SecurityStock, ByVal stTable As String, ByVal alAccounts As ArrayList)
        Dim oGroups As New Dictionary(Of String, AdvancedDataGridView.TreeGridNode)
        For Each aoRows As DataRow() In Get_TSTreeRows(stTable, alAccounts, CStr(oSecurity.iIdSecurity), dDate)
            Dim oTag As TSTag = Get_TSTagOfRows(aoRows, dDate, {oSecurity})
            If oTag.strSecurity.iIdSecurity <> oSecurity.iIdSecurity Then Continue For
            Dim oParentNodes As AdvancedDataGridView.TreeGridNodeCollection = oNodes
            If eGroupingBy = TSGroupingBy.TagAccountDevise Then
                oParentNodes = Get_TSNode(oNodes, oGroups, oTag.strAccount.stCurrency, New TSTag With {.strAccount = New AccountHolder With {.stCurrency = oTag.strAccount.stCurrency}}).Nodes
            ElseIf eGroupingBy <> TSGroupingBy.TagAccount Then
                oParentNodes = Get_TSNode(oNodes, oGroups, oSecurity.stName, New TSTag With {.strSecurity = oSecurity}).Nodes
            End If
            oParentNodes.Add(Get_TSAccountLabel(oTag.strAccount)).Tag = oTag
        Next
    End Sub

    ''' <summary>
    ''' The transactions a tree is built from, one array an account and security: the rows of stTable in oDataSetMain, else
    ''' (no such table) those of TransactionSecurityOrigin of the securities stSecurities up to dDate; only the accounts of
    ''' alAccounts when it lists some.
    ''' </summary>
    Private Function Get_TSTreeRows(ByVal stTable As String, ByVal alAccounts As ArrayList, ByVal stSecurities As String, ByVal dDate As Date) As List(Of DataRow())
        Dim oTable As DataTable
        If Not String.IsNullOrEmpty(stTable) AndAlso oDataSetMain.Tables.Contains(stTable) Then
            oTable = oDataSetMain.Tables(stTable)
        Else
            Dim oDts As New DataSet
            Load_TSORows(oDts, "TSTree", Nothing, stSecurities, dDate)
            oTable = oDts.Tables("TSTree")
        End If
        If Not oTable.Columns.Contains("IdAccount") OrElse Not oTable.Columns.Contains("IdSecurityStock") Then Return New List(Of DataRow())
        Return oTable.Rows.Cast(Of DataRow).Where(Function(r) alAccounts Is Nothing OrElse alAccounts.Count = 0 OrElse alAccounts.Cast(Of Object()).Any(Function(o) CInt(o(0)) = CInt(r("IdAccount")))) _
            .GroupBy(Function(r) CInt(r("IdAccount")) & "|" & CInt(r("IdSecurityStock"))).Select(Function(g) g.ToArray).ToList
    End Function

    ''' <summary>
    ''' The TSTag of the transactions aoRows (one account, one security) at dDate: bought (and costs), sold plus the value at
    ''' dDate of what is still held (SecurityPrice, else the last price paid), coupons (cash dividends); its account
    ''' (Get_AccountData) and its security (from oSecurityStock, else its id as name).
    ''' </summary>
    Private Function Get_TSTagOfRows(ByVal aoRows As DataRow(), ByVal dDate As Date, ByVal oSecurityStock() As SecurityStock) As TSTag
        Dim iIdAccount As Integer = CInt(aoRows(0)("IdAccount")), iIdSecurity As Integer = CInt(aoRows(0)("IdSecurityStock"))
        Dim oTag As New TSTag With {.strAccount = Get_AccountData(iIdAccount), .strSecurity = New SecurityStock With {.iIdSecurity = iIdSecurity, .stName = CStr(iIdSecurity)}}
        oTag.strAccount.iIdAccount = iIdAccount
        For Each oSecurity As SecurityStock In If(oSecurityStock, New SecurityStock() {})
            If oSecurity.iIdSecurity = iIdSecurity Then oTag.strSecurity = oSecurity
        Next
        Dim dcNb As Decimal = 0D, dcLastPrice As Decimal = 0D
        For Each oRow As DataRow In aoRows
            If FormatDate_BddToDate(oRow("DateDetachment").ToString).Date > dDate.Date Then Continue For
            Get_TSOCalculValueCumul(dDate, True, oRow, dcNb, 0D, 0D, 0D, Nothing, 1, 1)
            Select Case CInt(oRow("Status"))
                Case TSStatus.Buy, TSStatus.Costs : oTag.strTS.dcBuyAmount += CDec(oRow("Amount"))
                Case TSStatus.Sell : oTag.strTS.dcSellAmount += CDec(oRow("Amount"))
                Case TSStatus.Dividend_Cash : oTag.dcCoupon += CDec(oRow("Amount"))
            End Select
            If CDec(oRow("Value")) <> 0D Then dcLastPrice = CDec(oRow("Value"))
        Next
        If dcNb <> 0D Then oTag.strTS.dcSellAmount += dcNb * Get_SecurityPriceAt(iIdSecurity, dDate, dcLastPrice)
        Return oTag
    End Function

    ''' <summary>The group node stLabel of oNodes (oGroups keeps them by label), added with the tag oTag when new.</summary>
    Private Function Get_TSNode(ByVal oNodes As AdvancedDataGridView.TreeGridNodeCollection, ByVal oGroups As Dictionary(Of String, AdvancedDataGridView.TreeGridNode), ByVal stLabel As String, ByVal oTag As Object) As AdvancedDataGridView.TreeGridNode
        Dim stKey As String = oNodes.GetHashCode & "|" & stLabel
        If Not oGroups.ContainsKey(stKey) Then
            oGroups(stKey) = oNodes.Add(stLabel)
            oGroups(stKey).Tag = oTag
        End If
        Return oGroups(stKey)
    End Function

    ''' <summary>The name of an account in a tree (its id when it has none).</summary>
    Private Function Get_TSAccountLabel(ByVal oAccount As AccountHolder) As String
        Return If(String.IsNullOrEmpty(oAccount.stNameDecrypted), CStr(oAccount.iIdAccount), oAccount.stNameDecrypted)
    End Function

    ''' <summary>
    ''' Adds to the running quantity dcCumul the quantity a security transaction row (the columns of
    ''' TransactionSecurityOrigin: Status, NbSecurity, DateDetachment) moves: bought plus, sold minus, times
    ''' iRatio1 / iRatio2 (a split); with bUntilDate only a row dated on or before dDate counts.
    ''' </summary>
    Public Sub Get_TSOCalculValueCumul(ByVal dDate As Date, ByVal bUntilDate As Boolean, ByVal oRow As DataRow, ByRef dcCumul As Decimal, ByVal dc1 As Decimal, ByVal dc2 As Decimal, ByVal dc3 As Decimal, ByVal oOption As Object, ByVal iRatio1 As Integer, ByVal iRatio2 As Integer)
        If bUntilDate AndAlso FormatDate_BddToDate(oRow("DateDetachment").ToString).Date > dDate.Date Then Return
        Dim dcNb As Decimal = If(IsDBNull(oRow("NbSecurity")), 0D, CDec(oRow("NbSecurity"))) * iRatio1 / iRatio2
        Select Case CInt(oRow("Status"))
            Case TSStatus.Buy : dcCumul += dcNb
            Case TSStatus.Sell : dcCumul -= dcNb
        End Select
    End Sub


    ''' <summary>Suffix of the copy of a price table that the price grid of the chart shows (hidden name: holds its own name).</summary>
    Public Const TABLE_SUFFIX_TABLEVIEWER As String = "TABLE_SUFFIX_TABLEVIEWER"

    ''' <summary>Column indexes of a price table read by the chart (SELECT * of the prices: id, date, price, high, open, close, low; F_SGraph.CommonLayout adds its live row in this order).</summary>
    Public Enum DataStockPricePeriod
        ci_IdSecurity
        ci_DateQuote
        ci_Price
        ci_PriceHigh
        ci_PriceOpen
        ci_PriceClose
        ci_PriceLow
    End Enum

    ''' <summary>How the price pane draws the prices (the price display combo: 0 line, 1 candles, 2 bars).</summary>
    Public Enum StockPriceGraph
        Market
        Candle
        Bar
    End Enum

    ''' <summary>Column indexes of the security transactions table the chart marks on the price pane.</summary>
    Public Enum TableTS
        ci_TSTransacId
        ci_TSTimeTransac
        ci_TSStatus
        ci_TSKind
        ci_TSCountOutstanding
        ci_TSCountOutstandingCumul
        ci_TSCountOutstandingCumulPrevious
        ci_TSPrice
        ci_TSAmount
        ci_TSNbDecimalProfit
        ci_TSNbDecimalCal
    End Enum

    ''' <summary>Column indexes of the security alerts table the chart draws on the price pane.</summary>
    Public Enum TableSAlert
        ci_SAId
        ci_SASignal
        ci_SATypeY
        ci_SAPrice
        ci_SAPriceBegin
        ci_SADateBegin
        ci_SADateStopAlert
    End Enum

    ''' <summary>The separator of a split-table filter (F_SGraph.PriceGraph).</summary>
    Public Enum TypeQuote
        NODIV
    End Enum

    ''' <summary>An alert drawn on a price graph (GraphTag.dicListAlert): its id, signal, X bounds (point indexes) and price.</summary>
    Public Structure GraphAlert
        Public iIdSA As Integer
        Public oSASignal As Integer
        Public dbX1 As Double
        Public dbX2 As Double
        Public dbY As Double
    End Structure

    ''' <summary>Names of the split table's columns read by the chart (hidden names: each holds its own name; the ci_ ones are column names too).</summary>
    Public NotInheritable Class BDDsqlite
        Public Const QuoteSymbol As String = "QuoteSymbol"
        Public Const ctNbSplitH As String = "ctNbSplitH"
        Public Const ctNbSplitB As String = "ctNbSplitB"
        Public Const ctMigrationDateOut As String = "ctMigrationDateOut"
        Public Const ciNbSplitB As String = "ciNbSplitB"
        Public Const ciOtherAjNewNbSplit As String = "ciOtherAjNewNbSplit"
        Public Const ciOtherAjOldNbSplit As String = "ciOtherAjOldNbSplit"
    End Class


    ' Texts and column names F_SGraph.IndicatorDrawing (022) reads (hidden names: each holds its own name); its date and balance
    ' columns are those of the price table.
    Public Const C_MSG As String = "C_MSG"
    Public Const C_LAB17 As String = "C_LAB17"
    Public Const C_LAB18 As String = "C_LAB18"
    Public Const C_LAB35 As String = "C_LAB35"
    Public Const C_LAB36 As String = "C_LAB36"
    Public Const C_LAB38 As String = "C_LAB38"
    Public Const CS_DSECAFF_DATE As Integer = DataStockPricePeriod.ci_DateQuote
    Public Const CS_DSECAFF_SOLDEACTUEL As Integer = DataStockPricePeriod.ci_Price
    Public Const CS_DSECAFF_MONTANTCREDIT As String = "CS_DSECAFF_MONTANTCREDIT"


    ''' <summary>How a security alert gives its level (TableSAlert.ci_SATypeY): a price, or a percentage of its begin price.</summary>
    Public Enum TypeAlert
        Price
        Percent
    End Enum

End Module
