Imports System.Globalization
' The budget types of 016_MainBudgetProv (budget provision) and 017_MainBudgetReal (budget realised).
' Same-meaning spellings used by the two parts share one value.
Partial Public Module BddMod

    ''' <summary>A budget provision (016): its holder, year, account list, name and note.</summary>
    Public Structure BPHolder
        ''' <summary>Data-set table names (hidden: each holds its own name).</summary>
        Public Const gc_Table As String = "gc_Table"
        Public Const gc_Table_BP_Month_Condensed_Summarized As String = "gc_Table_BP_Month_Condensed_Summarized"
        Public iIdBudget As Integer
        Public iIdHolder As Integer
        Public iYear As Integer
        Public stListAccount As String
        Public stDesignationDecrypted As String
        Public stNoteDecrypted As String
    End Structure

    ''' <summary>One month amount of a budget provision (016) for a category or sub-category.</summary>
    Public Structure BPTransaction
        Public iIdBudget As Integer
        Public iIdHolder As Integer
        Public iMonth As Integer
        Public dcAmount As Decimal
        Public iIdCat As Integer
        Public bSubCat As Boolean
        Public stNoteDecrypted As String
    End Structure

    ''' <summary>The tag of a budget grid row or graph bar (016, 017).</summary>
    Public Structure BudgetTag
        Public iIdBP As Integer
        Public iMonth As Integer
        Public oNature As Nature
        Public iIdCategory As Integer
        Public iIdSubCategory As Integer
        Public dDateMin As Date
        Public dDateMax As Date
        Public stListIdThirdParty As String
    End Structure

    Public Enum Nature
        Income
        Expense
        Credit
        SubExpense
        Recettes = Income
        Depenses = Expense
    End Enum

    Public Enum BudgetGroupType
        Day
        Week
        Month
        Quarter
        Year
        Monthly = Month
        Quarterly = Quarter
        GROUPING_MONTH = Month
        GROUPING_QUARTER = Quarter
        BGT_MONTH = Month
        BGT_QUARTER = Quarter
        BGT_YEAR = Year
        PERIOD_WEEK = Week
        PERIOD_MONTH = Month
        PERIOD_YEAR = Year
    End Enum

    Public Enum BudgetGroupingBy
        NO
        Month
        Type
        Category
        SubCategory
        GROUPING_DATE = Month
    End Enum

    Public Enum BudgetType
        Provisionnel
        Realise
    End Enum

    ''' <summary>How the provision input wizard (016 F_BPI) computes the values.</summary>
    Public Enum BPValueType
        Average1Year
        AverageNYears
        AveragePcI
        AveragetoBudget
        Blank
    End Enum

    ''' <summary>The rounding of the computed provision values (016 F_BPI).</summary>
    Public Enum BPRoundType
        None
        Unit
        Ten
        Hundred
        Thousand
    End Enum

    ''' <summary>The tree grid of the budget provision (016): the tree column and the nine value columns its code names.</summary>
    Public Function TGV_BuildTGVBP() As AdvancedDataGridView.TreeGridView
        Dim oTGV As New AdvancedDataGridView.TreeGridView With {.Dock = DockStyle.Fill, .AllowUserToResizeRows = False, .RowHeadersVisible = False, .MultiSelect = True}
        oTGV.Columns.Add(New AdvancedDataGridView.TreeGridColumn With {.Name = "Category", .ReadOnly = True})
        For Each stName As String In New String() {"BField0", "BDateReference", "Debit", "Credit", "BSignValue", "Balance", "BField3", "BIdentReferenceBI", "Comment"}
            oTGV.Columns.Add(New DataGridViewTextBoxColumn With {.Name = stName, .ReadOnly = True})
        Next
        ' The provision amount (1) and the note (9) are edited in the grid (CellValueChanged).
        oTGV.Columns(1).ReadOnly = False
        oTGV.Columns(9).ReadOnly = False
        Return oTGV
    End Function

    ''' <summary>The look of the budget provision tree grid.</summary>
    Public Sub Presentation_TGV_BP(ByVal oTGV As AdvancedDataGridView.TreeGridView)
        With oTGV
            .Font = oFontMain
            .BackgroundColor = GesFineColor.ColorGraphBack
            .AlternatingRowsDefaultCellStyle.BackColor = GesFineColor.ColorBackAlterRow
            .DefaultCellStyle.ForeColor = GesFineColor.ColorText
            For iCol As Integer = 1 To .Columns.Count - 2
                .Columns(iCol).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            Next
        End With
    End Sub

    ''' <summary>Builds the nodes of the budget tree grid from the category tree (nodes tagged Category): by month
    ''' (month, nature, category[, sub-category]) or by type/category (nature, category[, sub-category], month).
    ''' Each node's row carries a BudgetTag with what is known at its level.</summary>
    Public Sub TGV_BuildTreeCat(ByVal oTreeView As TreeView, ByVal oNodes As AdvancedDataGridView.TreeGridNodeCollection, ByVal eGroupingBy As BudgetGroupingBy, ByVal bSubCategory As Boolean, ByVal eBudgetType As BudgetType, ByVal dDateMin As Date, ByVal dDateMax As Date)
        Dim aoCategories As New List(Of TreeNode)
        If oTreeView IsNot Nothing Then
            For Each oNode As TreeNode In oTreeView.Nodes
                Collect_CategoryNodes(oNode, aoCategories)
            Next
        End If
        If eGroupingBy = BudgetGroupingBy.Month Then
            Dim dMonth As New Date(dDateMin.Year, dDateMin.Month, 1)
            While dMonth <= dDateMax
                Dim oTag As New BudgetTag With {.iMonth = dMonth.Month, .dDateMin = dMonth, .dDateMax = dMonth.AddMonths(1).AddDays(-1)}
                Dim oMonth As AdvancedDataGridView.TreeGridNode = TGV_AddNodeText(oNodes, dMonth.ToString("MMMM yyyy", CultureInfo.CurrentCulture), oTag)
                For Each bKind As Boolean In New Boolean() {True, False}
                    Dim oTagKind As BudgetTag = oTag
                    oTagKind.oNature = If(bKind, Nature.Income, Nature.Expense)
                    Dim oKind As AdvancedDataGridView.TreeGridNode = TGV_AddNodeText(oMonth.Nodes, oRM.GetString(If(bKind, "Txt_Income", "Txt_Expense")), oTagKind)
                    TGV_AddCategoryNodes(oKind.Nodes, aoCategories, bKind, bSubCategory, oTagKind, False, dDateMin, dDateMax)
                Next
                dMonth = dMonth.AddMonths(1)
            End While
        Else
            For Each bKind As Boolean In New Boolean() {True, False}
                Dim oTagKind As New BudgetTag With {.oNature = If(bKind, Nature.Income, Nature.Expense), .dDateMin = dDateMin, .dDateMax = dDateMax}
                Dim oKind As AdvancedDataGridView.TreeGridNode = TGV_AddNodeText(oNodes, oRM.GetString(If(bKind, "Txt_Income", "Txt_Expense")), oTagKind)
                TGV_AddCategoryNodes(oKind.Nodes, aoCategories, bKind, bSubCategory, oTagKind, True, dDateMin, dDateMax)
            Next
        End If
    End Sub

    Private Sub Collect_CategoryNodes(ByVal oNode As TreeNode, ByVal aoCategories As List(Of TreeNode))
        If TypeOf oNode.Tag Is Category AndAlso CType(oNode.Tag, Category).iLevel = 1 Then
            aoCategories.Add(oNode)
        Else
            For Each oChild As TreeNode In oNode.Nodes
                Collect_CategoryNodes(oChild, aoCategories)
            Next
        End If
    End Sub

    ''' <summary>Adds the categories of one kind (and their sub-categories); with bMonths, the months under each leaf.</summary>
    Private Sub TGV_AddCategoryNodes(ByVal oNodes As AdvancedDataGridView.TreeGridNodeCollection, ByVal aoCategories As List(Of TreeNode), ByVal bKind As Boolean, ByVal bSubCategory As Boolean, ByVal oTagParent As BudgetTag, ByVal bMonths As Boolean, ByVal dDateMin As Date, ByVal dDateMax As Date)
        For Each oCatNode As TreeNode In aoCategories
            Dim oCategory As Category = CType(oCatNode.Tag, Category)
            If oCategory.Kind <> bKind Then Continue For
            Dim oTagCat As BudgetTag = oTagParent
            oTagCat.iIdCategory = oCategory.iCategory
            Dim oCat As AdvancedDataGridView.TreeGridNode = TGV_AddNodeText(oNodes, oCatNode.Text, oTagCat)
            If bSubCategory Then
                For Each oSubNode As TreeNode In oCatNode.Nodes
                    If Not TypeOf oSubNode.Tag Is Category Then Continue For
                    Dim oTagSub As BudgetTag = oTagCat
                    oTagSub.iIdSubCategory = CType(oSubNode.Tag, Category).iSubCategory
                    Dim oSub As AdvancedDataGridView.TreeGridNode = TGV_AddNodeText(oCat.Nodes, oSubNode.Text, oTagSub)
                    If bMonths Then TGV_AddMonthNodes(oSub.Nodes, oTagSub, dDateMin, dDateMax)
                Next
            ElseIf bMonths Then
                TGV_AddMonthNodes(oCat.Nodes, oTagCat, dDateMin, dDateMax)
            End If
        Next
    End Sub

    Private Sub TGV_AddMonthNodes(ByVal oNodes As AdvancedDataGridView.TreeGridNodeCollection, ByVal oTagParent As BudgetTag, ByVal dDateMin As Date, ByVal dDateMax As Date)
        Dim dMonth As New Date(dDateMin.Year, dDateMin.Month, 1)
        While dMonth <= dDateMax
            Dim oTag As BudgetTag = oTagParent
            oTag.iMonth = dMonth.Month
            oTag.dDateMin = dMonth
            oTag.dDateMax = dMonth.AddMonths(1).AddDays(-1)
            TGV_AddNodeText(oNodes, dMonth.ToString("MMMM yyyy", CultureInfo.CurrentCulture), oTag)
            dMonth = dMonth.AddMonths(1)
        End While
    End Sub

    ''' <summary>Adds a node showing stText whose row is tagged oTag.</summary>
    Private Function TGV_AddNodeText(ByVal oNodes As AdvancedDataGridView.TreeGridNodeCollection, ByVal stText As String, ByVal oTag As BudgetTag) As AdvancedDataGridView.TreeGridNode
        Dim oNode As AdvancedDataGridView.TreeGridNode = oNodes.Add(stText)
        oNode.Tag = oTag
        Return oNode
    End Function

    ''' <summary>The expanded nodes of a tree grid, as their paths of texts joined by "|".</summary>
    Public Function TreeGridView_GetNodeExpand(ByVal oTGV As AdvancedDataGridView.TreeGridView) As String
        Dim aoPaths As New List(Of String)
        TreeGridView_CollectExpanded(oTGV.Nodes, String.Empty, aoPaths)
        Return String.Join("|", aoPaths)
    End Function

    Private Sub TreeGridView_CollectExpanded(ByVal oNodes As AdvancedDataGridView.TreeGridNodeCollection, ByVal stParent As String, ByVal aoPaths As List(Of String))
        For Each oNode As AdvancedDataGridView.TreeGridNode In oNodes
            Dim stPath As String = stParent & "\" & Convert.ToString(oNode.Cells(0).Value)
            If oNode.IsExpanded Then
                aoPaths.Add(stPath)
                TreeGridView_CollectExpanded(oNode.Nodes, stPath, aoPaths)
            End If
        Next
    End Sub

    ''' <summary>Expands again the nodes listed by TreeGridView_GetNodeExpand.</summary>
    Public Sub TreeGridView_SetNodeExpand(ByVal oTGV As AdvancedDataGridView.TreeGridView, ByVal stNodeExpand As String)
        If String.IsNullOrEmpty(stNodeExpand) Then Return
        Dim aoPaths As New HashSet(Of String)(stNodeExpand.Split("|"c))
        TreeGridView_ExpandPaths(oTGV.Nodes, String.Empty, aoPaths)
    End Sub

    Private Sub TreeGridView_ExpandPaths(ByVal oNodes As AdvancedDataGridView.TreeGridNodeCollection, ByVal stParent As String, ByVal aoPaths As HashSet(Of String))
        For Each oNode As AdvancedDataGridView.TreeGridNode In oNodes
            Dim stPath As String = stParent & "\" & Convert.ToString(oNode.Cells(0).Value)
            If aoPaths.Contains(stPath) Then
                oNode.Expand()
                TreeGridView_ExpandPaths(oNode.Nodes, stPath, aoPaths)
            End If
        Next
    End Sub

    ''' <summary>Expands one more level: the collapsed nodes of the shallowest level that has some, above level iLevelMax.</summary>
    Public Sub TreeGridView_Expand1Level(ByVal oTGV As AdvancedDataGridView.TreeGridView, ByVal iLevelMax As Integer)
        For iLevel As Integer = 1 To iLevelMax - 1
            Dim aoNodes As New List(Of AdvancedDataGridView.TreeGridNode)
            TreeGridView_NodesOfLevel(oTGV.Nodes, iLevel, aoNodes)
            Dim aoCollapsed As List(Of AdvancedDataGridView.TreeGridNode) = aoNodes.FindAll(Function(o) o.HasChildren AndAlso Not o.IsExpanded)
            If aoCollapsed.Count > 0 Then
                For Each oNode As AdvancedDataGridView.TreeGridNode In aoCollapsed
                    oNode.Expand()
                Next
                Return
            End If
        Next
    End Sub

    ''' <summary>Collapses one level: the expanded nodes of the deepest level that has some, above level iLevelMax.</summary>
    Public Sub TreeGridView_Collapse1Level(ByVal oTGV As AdvancedDataGridView.TreeGridView, ByVal iLevelMax As Integer)
        For iLevel As Integer = iLevelMax - 1 To 1 Step -1
            Dim aoNodes As New List(Of AdvancedDataGridView.TreeGridNode)
            TreeGridView_NodesOfLevel(oTGV.Nodes, iLevel, aoNodes)
            Dim aoExpanded As List(Of AdvancedDataGridView.TreeGridNode) = aoNodes.FindAll(Function(o) o.IsExpanded)
            If aoExpanded.Count > 0 Then
                For Each oNode As AdvancedDataGridView.TreeGridNode In aoExpanded
                    oNode.Collapse()
                Next
                Return
            End If
        Next
    End Sub

    ''' <summary>The nodes of one level (1 = first) whose parents are expanded.</summary>
    Private Sub TreeGridView_NodesOfLevel(ByVal oNodes As AdvancedDataGridView.TreeGridNodeCollection, ByVal iLevel As Integer, ByVal aoResult As List(Of AdvancedDataGridView.TreeGridNode))
        For Each oNode As AdvancedDataGridView.TreeGridNode In oNodes
            If oNode.Level = iLevel Then
                aoResult.Add(oNode)
            ElseIf oNode.Level < iLevel AndAlso oNode.IsExpanded Then
                TreeGridView_NodesOfLevel(oNode.Nodes, iLevel, aoResult)
            End If
        Next
    End Sub

    ''' <summary>Column names of the provision amount and note in the budget grid's data-set table (hidden in 016:
    ''' declared nowhere, no number, so each holds its own name).</summary>
    Public Const c_DB_BP_Amount As String = "c_DB_BP_Amount"
    Public Const c_DB_BP_Note As String = "c_DB_BP_Note"

    ''' <summary>How the budget is grouped (016, 017): the BudgetGroupingBy members in order; iIndex selected.</summary>
    Public Sub Get_BudgetGroupingByCombo(ByVal oComboBox As ComboBox, ByVal iIndex As Integer, ByRef bGlobalInProgress As Boolean)
        bGlobalInProgress = True
        Try
            oComboBox.Items.Clear()
            For Each stName As String In New String() {"NO", "Month", "Type", "Category", "SubCategory"}
                oComboBox.Items.Add(oRM.GetString("BudgetGroupingBy_" & stName))
            Next
            oComboBox.SelectedIndex = If(iIndex >= 0 AndAlso iIndex < oComboBox.Items.Count, iIndex, 0)
        Finally
            bGlobalInProgress = False
        End Try
    End Sub

    ''' <summary>The roundings of the provision values (016 F_BPI): a table stTable (Id, Label) of BPRoundType in oDataSetMain bound to the combo.</summary>
    Public Sub Get_BudgetProvRoundCombo(ByVal oComboBox As ComboBox, ByVal stTable As String, ByRef bGlobalInProgress As Boolean)
        bGlobalInProgress = True
        Try
            If oDataSetMain.Tables.Contains(stTable) Then oDataSetMain.Tables.Remove(stTable)
            Dim oTable As New DataTable(stTable)
            oTable.Columns.Add("Id", GetType(Integer))
            oTable.Columns.Add("Label", GetType(String))
            For Each eRound As BPRoundType In [Enum].GetValues(GetType(BPRoundType))
                oTable.Rows.Add(CInt(eRound), oRM.GetString("BPRoundType_" & eRound.ToString))
            Next
            oDataSetMain.Tables.Add(oTable)
            oComboBox.DataSource = oTable
            oComboBox.DisplayMember = "Label"
            oComboBox.ValueMember = "Id"
        Finally
            bGlobalInProgress = False
        End Try
    End Sub

    ''' <summary>Rounds a computed provision value (016 F_BPI) as eRound asks, then to iNbDecimalMax decimals.</summary>
    Public Function FormatNumber_BudgetProv(ByVal dcValue As Decimal, ByVal eRound As BPRoundType, ByVal iNbDecimalMax As Integer) As Decimal
        Dim dcUnit As Decimal
        Select Case eRound
            Case BPRoundType.Unit : dcUnit = 1D
            Case BPRoundType.Ten : dcUnit = 10D
            Case BPRoundType.Hundred : dcUnit = 100D
            Case BPRoundType.Thousand : dcUnit = 1000D
            Case Else : Return Math.Round(dcValue, Math.Max(0, iNbDecimalMax), MidpointRounding.AwayFromZero)
        End Select
        Return Math.Round(dcValue / dcUnit, 0, MidpointRounding.AwayFromZero) * dcUnit
    End Function

    ''' <summary>The years that have transactions in the accounts stListAccount ("1,2"; all when empty or Nothing), newest
    ''' first (016 F_BPI, 017); with bCurrentYear the current year is listed too. Selects iYearSelected, else iYearDefault,
    ''' else the first. stSource names the caller's query (hidden in the parts); the years come from the transaction table.</summary>
    Public Sub Get_YearTransactionCombo(ByVal oComboBox As ComboBox, ByVal stSource As String, ByVal stListAccount As String, ByVal bCurrentYear As Boolean, ByVal iYearSelected As Integer, ByRef bGlobalInProgress As Boolean, ByVal iYearDefault As Integer)
        bGlobalInProgress = True
        Try
            Dim stSQL As String = "SELECT DISTINCT CAST(substr(dDateReal, 1, 4) AS INTEGER) AS iYear FROM [transaction]"
            Dim oParameters As New ParametersSQL
            If Not String.IsNullOrEmpty(stListAccount) Then
                Dim astIds As New List(Of String)
                For Each stId As String In stListAccount.Split(","c)
                    Dim iId As Integer
                    If Integer.TryParse(stId.Trim, iId) Then
                        oParameters.Add("@a" & astIds.Count, iId, DbType.Int32)
                        astIds.Add("@a" & astIds.Count)
                    End If
                Next
                If astIds.Count > 0 Then stSQL &= " WHERE idAccount IN (" & String.Join(",", astIds) & ")"
            End If
            LoadTableBddInTableDts("YearTransactionCombo", stSQL, oConnection, oDataSetMain, oParameters)
            Dim aiYears As New List(Of Integer)
            For Each oRow As DataRow In oDataSetMain.Tables("YearTransactionCombo").Rows
                If Not IsDBNull(oRow(0)) AndAlso CInt(oRow(0)) > 0 Then aiYears.Add(CInt(oRow(0)))
            Next
            oDataSetMain.Tables.Remove("YearTransactionCombo")
            If bCurrentYear AndAlso Not aiYears.Contains(Date.Today.Year) Then aiYears.Add(Date.Today.Year)
            aiYears.Sort()
            aiYears.Reverse()
            oComboBox.Items.Clear()
            For Each iYear As Integer In aiYears
                oComboBox.Items.Add(iYear)
            Next
            Dim iIndex As Integer = aiYears.IndexOf(iYearSelected)
            If iIndex < 0 Then iIndex = aiYears.IndexOf(iYearDefault)
            If iIndex < 0 AndAlso aiYears.Count > 0 Then iIndex = 0
            oComboBox.SelectedIndex = iIndex
        Finally
            bGlobalInProgress = False
        End Try
    End Sub

    ''' <summary>Shows the account book (plug-in MainAccountBook) from a budget row or bar. The account book's own
    ''' filter parameters (period, category, accounts) are built in 012 under hidden names, so the book opens unfiltered.</summary>
    Public Sub Budget_GoToAccountBook(ByVal oBudgetTag As BudgetTag, ByVal eGroupingBy As BudgetGroupingBy, ByVal stDateReference As String, ByVal bYear As Boolean, ByVal iYearMin As Integer, ByVal iYearMax As Integer, ByVal bMultiAccount As Boolean, ByVal stListAccount As String, ByVal bThirdParty As Boolean, ByVal oOther As Object)
        Select_PluginMain("MainAccountBook")
    End Sub

    ''' <summary>The SQL pieces of a budget graph by period (016, 017) between dDateBegin and dDateEnd over the date column
    ''' stDateColumn: stGetID groups the rows by period (its text is the period key), stGetAccount is the key the
    ''' caller selects (017's F_BR.PeriodGraph names it "AS Period" itself); iNbPeriod is the number of periods and dFirst the
    ''' first day of the first one.</summary>
    Public Sub Budget_ByPeriodGetStringByGroup(ByVal dDateBegin As Date, ByVal dDateEnd As Date, ByVal stDateColumn As String, ByVal eGroupType As BudgetGroupType, ByRef stGetID As String, ByRef stGetAccount As String, ByRef iNbPeriod As Integer, ByRef dFirst As Date)
        Select Case eGroupType
            Case BudgetGroupType.Day
                stGetID = "strftime('%Y-%m-%d', " & stDateColumn & ")"
                dFirst = dDateBegin.Date
                iNbPeriod = CInt((dDateEnd.Date - dFirst).TotalDays) + 1
            Case BudgetGroupType.Week
                stGetID = "strftime('%Y-%W', " & stDateColumn & ")"
                dFirst = dDateBegin.Date.AddDays(-((CInt(dDateBegin.DayOfWeek) + 6) Mod 7))
                iNbPeriod = CInt(Math.Floor((dDateEnd.Date - dFirst).TotalDays / 7)) + 1
            Case BudgetGroupType.Quarter
                stGetID = "(strftime('%Y', " & stDateColumn & ") || '-Q' || ((CAST(strftime('%m', " & stDateColumn & ") AS INTEGER) + 2) / 3))"
                dFirst = New Date(dDateBegin.Year, ((dDateBegin.Month - 1) \ 3) * 3 + 1, 1)
                iNbPeriod = ((dDateEnd.Year - dFirst.Year) * 12 + dDateEnd.Month - dFirst.Month) \ 3 + 1
            Case BudgetGroupType.Year
                stGetID = "strftime('%Y', " & stDateColumn & ")"
                dFirst = New Date(dDateBegin.Year, 1, 1)
                iNbPeriod = dDateEnd.Year - dFirst.Year + 1
            Case Else
                stGetID = "strftime('%Y-%m', " & stDateColumn & ")"
                dFirst = New Date(dDateBegin.Year, dDateBegin.Month, 1)
                iNbPeriod = (dDateEnd.Year - dFirst.Year) * 12 + dDateEnd.Month - dFirst.Month + 1
        End Select
        If iNbPeriod < 1 Then iNbPeriod = 1
        stGetAccount = stGetID
    End Sub

    ''' <summary>The x axis of a budget graph by period: for each of the iNbPeriod periods from dFirst, its date
    ''' (XDate), its label and its key (the text Budget_ByPeriodGetStringByGroup's stGetID gives).</summary>
    Public Sub Budget_ByPeriodGetXAxis(ByVal iNbPeriod As Integer, ByVal eGroupType As BudgetGroupType, ByVal dFirst As Date, ByRef adX As Double(), ByRef astText As String(), ByRef astKey As String())
        ReDim adX(iNbPeriod - 1)
        ReDim astText(iNbPeriod - 1)
        ReDim astKey(iNbPeriod - 1)
        For i As Integer = 0 To iNbPeriod - 1
            Dim dDate As Date
            Select Case eGroupType
                Case BudgetGroupType.Day
                    dDate = dFirst.AddDays(i)
                    astKey(i) = dDate.ToString("yyyy-MM-dd", CultureInfo.InvariantCulture)
                    astText(i) = dDate.ToShortDateString
                Case BudgetGroupType.Week
                    dDate = dFirst.AddDays(7 * i)
                    astKey(i) = dDate.Year.ToString("0000", CultureInfo.InvariantCulture) & "-" & Get_WeekSQLite(dDate).ToString("00", CultureInfo.InvariantCulture)
                    astText(i) = dDate.ToShortDateString
                Case BudgetGroupType.Quarter
                    dDate = dFirst.AddMonths(3 * i)
                    astKey(i) = dDate.Year.ToString("0000", CultureInfo.InvariantCulture) & "-Q" & ((dDate.Month + 2) \ 3).ToString(CultureInfo.InvariantCulture)
                    astText(i) = "Q" & ((dDate.Month + 2) \ 3).ToString(CultureInfo.InvariantCulture) & " " & dDate.Year.ToString(CultureInfo.InvariantCulture)
                Case BudgetGroupType.Year
                    dDate = dFirst.AddYears(i)
                    astKey(i) = dDate.Year.ToString("0000", CultureInfo.InvariantCulture)
                    astText(i) = astKey(i)
                Case Else
                    dDate = dFirst.AddMonths(i)
                    astKey(i) = dDate.ToString("yyyy-MM", CultureInfo.InvariantCulture)
                    astText(i) = dDate.ToString("MMM yyyy", CultureInfo.CurrentCulture)
            End Select
            adX(i) = New ZedGraph.XDate(dDate).XLDate
        Next
    End Sub

    ''' <summary>The week number SQLite's strftime('%W') gives (weeks start on Monday; days before the first Monday are week 0).</summary>
    Private Function Get_WeekSQLite(ByVal dDate As Date) As Integer
        Dim dJan1 As New Date(dDate.Year, 1, 1)
        Dim iMondayOffset As Integer = (8 - CInt(dJan1.DayOfWeek)) Mod 7
        Return (dDate.DayOfYear - 1 - iMondayOffset + 7) \ 7
    End Function

    ''' <summary>The budget provisions (table BudgetProv, one a holder and a year, its name and note crypted with the holder's key) and their month amounts (BudgetProvAmount).</summary>
    Private Function New_BudgetProvCrypt(ByVal iIdHolder As Integer) As GesFineClass.EncryptData
        Return New GesFineClass.EncryptData(Get_StringId(0, Integer.MaxValue), Get_StringId(iIdHolder, Integer.MaxValue))
    End Function

    ''' <summary>The budget provision of a row of the table BudgetProv (016), its name and note decrypted.</summary>
    Public Function Get_BudgetProvisionalStructureFromDataRow(ByVal oRow As DataRow) As BPHolder
        Dim oBP As New BPHolder With {.iIdBudget = CInt(oRow("iIdBudget")), .iIdHolder = CInt(oRow("iIdHolder")), .iYear = CInt(oRow("iYear")), .stListAccount = oRow("stListAccount").ToString}
        Dim oCrypt As GesFineClass.EncryptData = New_BudgetProvCrypt(oBP.iIdHolder)
        oBP.stDesignationDecrypted = If(IsDBNull(oRow("stDesignationCrypted")), String.Empty, oCrypt.DecryptData(oRow("stDesignationCrypted").ToString))
        oBP.stNoteDecrypted = If(IsDBNull(oRow("stNoteCrypted")), String.Empty, oCrypt.DecryptData(oRow("stNoteCrypted").ToString))
        Return oBP
    End Function

    ''' <summary>
    ''' The INSERT of a month amount of a budget provision (016), its note crypted with the holder's key; bExecute: it
    ''' is run at once, and String.Empty returned when it failed. The callers gather the statements of a batch.
    ''' </summary>
    Public Function Add_TransactionBudgetProv(ByVal oBPTransaction As BPTransaction, ByVal bExecute As Boolean) As String
        With oBPTransaction
            Dim stNote As String = If(String.IsNullOrEmpty(.stNoteDecrypted), "NULL", "'" & SQLQuoteSecure(New_BudgetProvCrypt(.iIdHolder).EncryptData(.stNoteDecrypted)) & "'")
            Dim stSQL As String = "INSERT INTO BudgetProvAmount (iIdBudget, iMonth, iIdCategory, bSubCategory, dcAmount, stNoteCrypted) VALUES (" &
                .iIdBudget & ", " & .iMonth & ", " & .iIdCat & ", " & Get_BoolToSQL(.bSubCat) & ", " & .dcAmount.ToString(CultureInfo.InvariantCulture) & ", " & stNote & ");"
            If bExecute AndAlso Not ExecuteSQLNonQuery(stSQL, oConnection) Then Return String.Empty
            Return stSQL
        End With
    End Function

    ''' <summary>The budget provisions of the holder iIdHolder (table stTable of oDataSetMain: iIdBudget, the name and year as text) in oComboBox, iSelected selected (else the first).</summary>
    Public Sub Get_BudgetProvCombo(ByVal oComboBox As ComboBox, ByVal iIdHolder As Integer, ByVal stTable As String, ByVal iSelected As Integer, ByRef bGlobalInProgress As Boolean)
        Dim oParameters As New ParametersSQL
        oParameters.Add("@Holder", iIdHolder, DbType.Int32)
        LoadTableBddInTableDts(stTable, "SELECT iIdBudget, iIdHolder, iYear, stListAccount, stDesignationCrypted, stNoteCrypted, '' AS stText FROM BudgetProv WHERE iIdHolder = @Holder ORDER BY iYear DESC, iIdBudget", oConnection, oDataSetMain, oParameters)
        Dim oTable As DataTable = oDataSetMain.Tables(stTable)
        oTable.Columns("stText").ReadOnly = False
        For Each oRow As DataRow In oTable.Rows
            Dim oBP As BPHolder = Get_BudgetProvisionalStructureFromDataRow(oRow)
            oRow("stText") = oBP.stDesignationDecrypted & " (" & oBP.iYear & ")"
        Next
        oTable.AcceptChanges()
        bGlobalInProgress = True
        Try
            oComboBox.DataSource = Nothing
            oComboBox.DisplayMember = "stText"
            oComboBox.ValueMember = "iIdBudget"
            oComboBox.DataSource = oTable
            oComboBox.SelectedIndex = If(oTable.Rows.Count > 0, 0, -1)
            For i As Integer = 0 To oTable.Rows.Count - 1
                If CInt(oTable.Rows(i)("iIdBudget")) = iSelected Then oComboBox.SelectedIndex = i : Exit For
            Next
        Finally
            bGlobalInProgress = False
        End Try
    End Sub

    ''' <summary>The value kinds of the provision wizard (016 F_BPI) as the table stTable of oDataSetMain: Id (the kind's value as text, as the wizard's cells hold it) and Label.</summary>
    Public Sub Get_BudgetProvValueCombo(ByVal stTable As String)
        If oDataSetMain.Tables.Contains(stTable) Then oDataSetMain.Tables.Remove(stTable)
        Dim oTable As DataTable = oDataSetMain.Tables.Add(stTable)
        oTable.Columns.Add("Id", GetType(String))
        oTable.Columns.Add("Label", GetType(String))
        For Each eKind As BPValueType In [Enum].GetValues(GetType(BPValueType))
            oTable.Rows.Add(CInt(eKind).ToString, If(oRM.GetString("BPValueType_" & eKind.ToString), eKind.ToString))
        Next
    End Sub

End Module
