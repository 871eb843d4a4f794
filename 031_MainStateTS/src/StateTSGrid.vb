' The tree grid of the state report (F_StateTS.Load_Grid) and the currency rates it converts the cash flow with
' (F_StateTS.LoadMain). Its rows come from the result table of LoadMain, whose field names are the report's own
' constants (StateTSConst): a row's stFLD_ACCOUNTID is its security (the ids F_StateTS hands to
' Get_SecurityStructureFromSecurityId), stFLD_PORTFOLIOID its account, stFLD_AMOUNTEND its amount, and its period
' key stFLD_YEAR (the year of stFLD_DATEPERIOD when the table has no such column).
Friend Module StateTSGrid

    ''' <summary>Adds the pair (currency, date), its rate not yet known, to the table TABLE_STATETS_CURRENCYDATE.</summary>
    Friend Sub Set_CurrencyDateValueNull(ByVal stCurrencyName As String, ByVal dDate As Date)
        If Not oDataSetMain.Tables.Contains(TABLE_STATETS_CURRENCYDATE) Then
            Dim oTable As DataTable = oDataSetMain.Tables.Add(TABLE_STATETS_CURRENCYDATE)
            oTable.Columns.Add(stFLD_CURRENCYNAME, GetType(String))
            oTable.Columns.Add(stFLD_DATEPERIOD, GetType(Date))
            oTable.Columns.Add(stFLD_CURRENCYVALUE, GetType(Decimal))
            oTable.PrimaryKey = New DataColumn() {oTable.Columns(0), oTable.Columns(1)}
        End If
        With oDataSetMain.Tables(TABLE_STATETS_CURRENCYDATE)
            If .Rows.Find(New Object() {stCurrencyName, dDate}) Is Nothing Then .Rows.Add(stCurrencyName, dDate, DBNull.Value)
        End With
    End Sub

    ''' <summary>Gives each pair of TABLE_STATETS_CURRENCYDATE without a rate the currency's last known rate at its date (none when unknown).</summary>
    Friend Sub Set_CurrencyDateValueLoad()
        If Not oDataSetMain.Tables.Contains(TABLE_STATETS_CURRENCYDATE) Then Exit Sub
        For Each oRow As DataRow In oDataSetMain.Tables(TABLE_STATETS_CURRENCYDATE).Rows
            If oRow(stFLD_CURRENCYVALUE) IsNot DBNull.Value Then Continue For
            Dim dDate As Date = CDate(oRow(stFLD_DATEPERIOD))
            Dim dcValue As Decimal = Get_CurrencyValueDateInfOrEgal(oRow(stFLD_CURRENCYNAME).ToString, dDate, True)
            If dcValue <> 0 Then oRow(stFLD_CURRENCYVALUE) = dcValue
        Next
    End Sub

    ''' <summary>The grid of the state report: the tree column (the grouping) and the amount column.</summary>
    Friend Function TGV_BuildTGVTSState(ByVal oStateTSData As StateTSData) As AdvancedDataGridView.TreeGridView
        Dim oTGV As New AdvancedDataGridView.TreeGridView With {.Dock = DockStyle.Fill, .AllowUserToAddRows = False, .AllowUserToResizeRows = False, .RowHeadersVisible = False, .ReadOnly = True}
        oTGV.Columns.Add(New AdvancedDataGridView.TreeGridColumn With {.Name = stFLD_ACCOUNTID})
        oTGV.Columns.Add(New DataGridViewTextBoxColumn With {.Name = stFLD_AMOUNTEND})
        oTGV.Columns(1).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        oTGV.Columns(1).DefaultCellStyle.Format = "N2"
        Return oTGV
    End Function

    ''' <summary>The headers of the report's columns: the grouping chosen in oGroup, then the amount of the data kind.</summary>
    Friend Sub Translate_TGV_TSState(ByVal oStateTSData As StateTSData, ByVal oColumns As DataGridViewColumnCollection, ByVal oGroup As ToolStripComboBox)
        If oColumns.Count > 0 AndAlso oGroup.SelectedItem IsNot Nothing Then oColumns(0).HeaderText = oGroup.SelectedItem.ToString
        If oColumns.Count > 1 Then oColumns(1).HeaderText = oRM.GetString("StateTSData_" & oStateTSData.ToString)
    End Sub

    ''' <summary>
    ''' Builds the nodes of the report from the rows of stTable, in the order of the grouping (levels as
    ''' F_StateTS.TGV_CellContentClick reads them): by account or security, period / security / row (by account: period /
    ''' security); by account then security, period / account / security / row (and the reverse); by property, account /
    ''' security / period / row (and the reverse). The rows are the leaves, their amounts in column 1.
    ''' </summary>
    Friend Sub TGV_BuildTreeTSState(ByVal oStateTSData As StateTSData, ByVal oTGV As AdvancedDataGridView.TreeGridView, ByVal oNodes As AdvancedDataGridView.TreeGridNodeCollection,
                                    ByVal oGroup As StateTSGroupingBy, ByVal stTable As String, ByVal stCurrencyName As String, ByVal ssSecurity() As SecurityStock,
                                    ByVal sPeriods() As String, ByVal alSecurityCheck As ArrayList)
        If Not oDataSetMain.Tables.Contains(stTable) Then Exit Sub
        Dim oTable As DataTable = oDataSetMain.Tables(stTable)
        Dim oPeriods As New List(Of String)
        For Each stPeriod As String In sPeriods
            oPeriods.Add(stPeriod.Trim.Trim("'"c))
        Next
        For Each oRow As DataRow In oTable.Rows
            Dim stPeriod As String = If(oTable.Columns.Contains(stFLD_YEAR), oRow(stFLD_YEAR).ToString, CDate(oRow(stFLD_DATEPERIOD)).Year.ToString(Globalization.CultureInfo.InvariantCulture))
            If Not oPeriods.Contains(stPeriod) Then Continue For
            Dim oTag As New TSStateTag
            oTag.strSecurity.iIdSecurity = CInt(oRow(stFLD_ACCOUNTID))
            If ssSecurity IsNot Nothing Then
                For Each oSecurity As SecurityStock In ssSecurity
                    If oSecurity.iIdSecurity = oTag.strSecurity.iIdSecurity Then oTag.strSecurity = oSecurity
                Next
            End If
            If oTable.Columns.Contains(stFLD_PORTFOLIOID) AndAlso oRow(stFLD_PORTFOLIOID) IsNot DBNull.Value Then oTag.strAccount.iIdAccount = CInt(oRow(stFLD_PORTFOLIOID))
            Dim stSecurity As String = oTag.strSecurity.iIdSecurity.ToString(Globalization.CultureInfo.InvariantCulture)
            Dim stAccount As String = oTag.strAccount.iIdAccount.ToString(Globalization.CultureInfo.InvariantCulture)
            Dim astPath() As String
            Select Case oGroup
                Case StateTSGroupingBy.GroupByAccount
                    astPath = New String() {stPeriod, stSecurity}
                Case StateTSGroupingBy.GroupBySecurity
                    astPath = New String() {stPeriod, stSecurity, Nothing}
                Case StateTSGroupingBy.GroupByAccountBySecurity
                    astPath = New String() {stPeriod, stAccount, stSecurity, Nothing}
                Case StateTSGroupingBy.GroupBySecurityByAccount
                    astPath = New String() {stPeriod, stSecurity, stAccount, Nothing}
                Case StateTSGroupingBy.GroupByAccountProperty
                    astPath = New String() {stAccount, stSecurity, stPeriod, Nothing}
                Case Else
                    astPath = New String() {stSecurity, stAccount, stPeriod, Nothing}
            End Select
            Dim oLevel As AdvancedDataGridView.TreeGridNodeCollection = oNodes
            Dim oNode As AdvancedDataGridView.TreeGridNode = Nothing
            For Each stText As String In astPath
                oNode = Nothing
                ' A row (Nothing) is always a leaf of its own; a group is found again by its text.
                If stText IsNot Nothing Then
                    For Each oChild As AdvancedDataGridView.TreeGridNode In oLevel
                        If String.Equals(Convert.ToString(oChild.Cells(0).Value), stText) Then oNode = oChild : Exit For
                    Next
                End If
                If oNode Is Nothing Then
                    oNode = oLevel.Add(If(stText, Convert.ToString(oRow(If(oTable.Columns.Contains(stFLD_DATEOPERATION), stFLD_DATEOPERATION, stFLD_DATEPERIOD)))), Nothing)
                    oNode.Tag = oTag
                End If
                oLevel = oNode.Nodes
            Next
            If oRow(stFLD_AMOUNTEND) IsNot DBNull.Value Then oNode.Cells(1).Value = CDec(oRow(stFLD_AMOUNTEND))
        Next
    End Sub

    ''' <summary>Gives each node of level iLevel (under oNodes) that has children the sum of its children's amounts.</summary>
    Friend Sub TGV_CalculTSStateRegroup1(ByVal oStateTSData As StateTSData, ByVal oTGV As AdvancedDataGridView.TreeGridView, ByVal oNodes As AdvancedDataGridView.TreeGridNodeCollection, ByVal iLevel As Integer)
        For Each oNode As AdvancedDataGridView.TreeGridNode In oNodes
            If oNode.Level = iLevel Then
                If oNode.HasChildren Then
                    Dim dcSum As Decimal = 0
                    For Each oChild As AdvancedDataGridView.TreeGridNode In oNode.Nodes
                        If oChild.Cells(1).Value IsNot Nothing AndAlso oChild.Cells(1).Value IsNot DBNull.Value Then dcSum += CDec(oChild.Cells(1).Value)
                    Next
                    oNode.Cells(1).Value = dcSum
                End If
            ElseIf oNode.Level < iLevel Then
                TGV_CalculTSStateRegroup1(oStateTSData, oTGV, oNode.Nodes, iLevel)
            End If
        Next
    End Sub

End Module
