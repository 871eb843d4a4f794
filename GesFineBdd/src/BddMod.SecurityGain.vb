' Members only 021_MainSecurityGain (the gains of the securities: a gain curve and a gain tree grid) asks for.
Partial Public Module BddMod

    ''' <summary>How the gain tree is grouped (the order of its grouping combo).</summary>
    Public Enum GainPRGroupingBy
        Account
        Security
    End Enum

    ''' <summary>What the gain curve shows (the order of its combo): both curves, the valuation, the gain.</summary>
    Public Enum SGDataGain
        All
        Valuation
        Gain
    End Enum

    ''' <summary>How the gain curve is drawn (the order of its combo): one global curve, or a curve by security.</summary>
    Public Enum SGGroupingGraph
        [Global]
        BySecurity
    End Enum

    ''' <summary>The amounts of a node of the gain tree, with its account and its security.</summary>
    Public Structure SGTag
        Public dcGain As Decimal
        Public dcCoupon As Decimal
        Public dcSumDivisorToAnnualIndicator As Decimal
        Public strAccount As AccountHolder
        Public strSecurity As SecurityStock
    End Structure

    ''' <summary>The value columns of the gain tree grid (after the tree column).</summary>
    Private ReadOnly astTGVGainPRColumns As String() = {"LastDayGain", "LastDayGainPercentOfTotal", "NextDayGain", "NextDayGainPercentOfTotal"}

    ''' <summary>Fills oComboBox with the texts of the members of tEnum (text key "name_member"); iIndex selected (the first when out of range).</summary>
    Private Sub Fill_SGEnumCombo(ByVal oComboBox As ComboBox, ByVal tEnum As Type, ByVal iIndex As Integer, ByRef bGlobalInProgress As Boolean)
        bGlobalInProgress = True
        Try
            oComboBox.Items.Clear()
            For Each stName As String In [Enum].GetNames(tEnum)
                oComboBox.Items.Add(If(oRM.GetString(tEnum.Name & "_" & stName), stName))
            Next
            oComboBox.SelectedIndex = If(iIndex >= 0 AndAlso iIndex < oComboBox.Items.Count, iIndex, 0)
        Finally
            bGlobalInProgress = False
        End Try
    End Sub

    Public Sub Get_DataGainCombo(ByVal oComboBox As ComboBox, ByVal iIndex As Integer, ByRef bGlobalInProgress As Boolean)
        Fill_SGEnumCombo(oComboBox, GetType(SGDataGain), iIndex, bGlobalInProgress)
    End Sub

    Public Sub Get_GroupingGraphCombo(ByVal oComboBox As ComboBox, ByVal iIndex As Integer, ByRef bGlobalInProgress As Boolean)
        Fill_SGEnumCombo(oComboBox, GetType(SGGroupingGraph), iIndex, bGlobalInProgress)
    End Sub

    Public Sub Get_GainGroupingByCombo(ByVal oComboBox As ComboBox, ByVal iIndex As Integer, ByRef bGlobalInProgress As Boolean)
        Fill_SGEnumCombo(oComboBox, GetType(GainPRGroupingBy), iIndex, bGlobalInProgress)
    End Sub

    ''' <summary>The tree grid of the gains: the tree column and the value columns.</summary>
    Public Function TGV_BuildTGVGainPR() As AdvancedDataGridView.TreeGridView
        Dim oTGV As New AdvancedDataGridView.TreeGridView With {.Dock = DockStyle.Fill, .AllowUserToAddRows = False, .AllowUserToDeleteRows = False, .AllowUserToResizeRows = False, .RowHeadersVisible = False, .MultiSelect = False, .ReadOnly = True}
        oTGV.Columns.Add(New AdvancedDataGridView.TreeGridColumn With {.Name = "Group", .ReadOnly = True})
        For Each stName As String In astTGVGainPRColumns
            oTGV.Columns.Add(New DataGridViewTextBoxColumn With {.Name = stName, .ReadOnly = True})
        Next
        Return oTGV
    End Function

    ''' <summary>The headers of the gain tree grid: the tree column is named after the grouping chosen in oCombo.</summary>
    Public Sub Translate_TGV_GainPR(ByVal oTGV As AdvancedDataGridView.TreeGridView, ByVal oCombo As ToolStripComboBox)
        If oCombo IsNot Nothing AndAlso oCombo.SelectedItem IsNot Nothing Then oTGV.Columns(0).HeaderText = oCombo.SelectedItem.ToString
        For iCol As Integer = 1 To oTGV.Columns.Count - 1
            oTGV.Columns(iCol).HeaderText = If(oRM.GetString("TGVGainPR_" & oTGV.Columns(iCol).Name), oTGV.Columns(iCol).Name)
        Next
    End Sub

    ''' <summary>The look of the gain tree grid.</summary>
    Public Sub Presentation_TGV_GainPR(ByVal oTGV As AdvancedDataGridView.TreeGridView)
        With oTGV
            .Font = oFontMain
            .BackgroundColor = GesFineColor.ColorGraphBack
            .DefaultCellStyle.ForeColor = GesFineColor.ColorText
            For iCol As Integer = 1 To .Columns.Count - 1
                .Columns(iCol).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            Next
        End With
    End Sub

    ''' <summary>
    ''' Builds the nodes of the gain tree (account then security, or security then account) from the transactions
    ''' (TransactionSecurityOrigin) of the accounts alAccounts (all when it lists none) in the securities oSecurityStock
    ''' (all when none): a security node's tag holds its gain today (sold, plus the value still held, plus coupons, less
    ''' bought), shown in LastDayGain; TGV_CalculGainPRRegroup1 sums the groups.
    ''' </summary>
    Public Sub TGV_BuildTreeGainPR(ByVal oTGV As AdvancedDataGridView.TreeGridView, ByVal oNodes As AdvancedDataGridView.TreeGridNodeCollection, ByVal eGroupingBy As GainPRGroupingBy,
                                   ByVal stTitle As String, ByVal stAccountIsin As String, ByVal oSecurityStock() As SecurityStock, ByVal alAccounts As ArrayList)
        Dim oGroups As New Dictionary(Of String, AdvancedDataGridView.TreeGridNode)
        Dim stIds As String = String.Join(",", If(oSecurityStock, New SecurityStock() {}).Select(Function(s) s.iIdSecurity))
        For Each aoRows As DataRow() In Get_TSTreeRows(Nothing, alAccounts, stIds, Date.Today)
            Dim oTS As TSTag = Get_TSTagOfRows(aoRows, Date.Today, oSecurityStock)
            Dim oTag As New SGTag With {.strAccount = oTS.strAccount, .strSecurity = oTS.strSecurity, .dcCoupon = oTS.dcCoupon,
                                        .dcGain = oTS.strTS.dcSellAmount - oTS.strTS.dcBuyAmount + oTS.dcCoupon}
            Dim oLeaf As AdvancedDataGridView.TreeGridNode
            If eGroupingBy = GainPRGroupingBy.Account Then
                oLeaf = Get_TSNode(oNodes, oGroups, Get_TSAccountLabel(oTag.strAccount), New SGTag With {.strAccount = oTag.strAccount}).Nodes.Add(oTag.strSecurity.stName)
            Else
                oLeaf = Get_TSNode(oNodes, oGroups, oTag.strSecurity.stName, New SGTag With {.strSecurity = oTag.strSecurity}).Nodes.Add(Get_TSAccountLabel(oTag.strAccount))
            End If
            oLeaf.Tag = oTag
            oLeaf.Cells(oTGV.Columns("LastDayGain").Index).Value = oTag.dcGain
        Next
    End Sub

    ''' <summary>
    ''' Regroups one level (iLevel, 1 = first): each node of that level that has sub-nodes gets in its tag the sums of its
    ''' sub-nodes' gains, coupons and divisors and the largest decimals of their accounts; its gain is shown.
    ''' </summary>
    Public Sub TGV_CalculGainPRRegroup1(ByVal oTGV As AdvancedDataGridView.TreeGridView, ByVal oNodes As AdvancedDataGridView.TreeGridNodeCollection, ByVal iLevel As Integer,
                                        ByVal stTitle As String, ByVal dToday As Date, ByVal dPrevious As Date)
        For Each oNode As AdvancedDataGridView.TreeGridNode In oNodes
            If oNode.Level < iLevel Then
                TGV_CalculGainPRRegroup1(oTGV, oNode.Nodes, iLevel, stTitle, dToday, dPrevious)
            ElseIf oNode.Level = iLevel AndAlso oNode.HasChildren Then
                Dim oTag As SGTag = If(TypeOf oNode.Tag Is SGTag, CType(oNode.Tag, SGTag), New SGTag)
                oTag.dcGain = 0 : oTag.dcCoupon = 0 : oTag.dcSumDivisorToAnnualIndicator = 0
                For Each oChild As AdvancedDataGridView.TreeGridNode In oNode.Nodes
                    If Not TypeOf oChild.Tag Is SGTag Then Continue For
                    Dim oChildTag As SGTag = CType(oChild.Tag, SGTag)
                    oTag.dcGain += oChildTag.dcGain
                    oTag.dcCoupon += oChildTag.dcCoupon
                    oTag.dcSumDivisorToAnnualIndicator += oChildTag.dcSumDivisorToAnnualIndicator
                    If oTag.strAccount.iNbDecimalMax < oChildTag.strAccount.iNbDecimalMax Then oTag.strAccount.iNbDecimalMax = oChildTag.strAccount.iNbDecimalMax
                    If oTag.strAccount.iNbDecimalDisplay < oChildTag.strAccount.iNbDecimalDisplay Then oTag.strAccount.iNbDecimalDisplay = oChildTag.strAccount.iNbDecimalDisplay
                Next
                oNode.Tag = oTag
                oNode.Cells(oTGV.Columns("LastDayGain").Index).Value = oTag.dcGain
            End If
        Next
    End Sub

    ''' <summary>
    ''' Loads into stTable of oDataSetMain the points of the securities' time series (value of the holdings by date)
    ''' between dDateMin and dDateMax. The time series are hidden in 026_MainSecurityTS: it makes the table (empty).
    ''' </summary>
    Public Sub SecurityTSGraph_DataTableOfTSPoint(ByVal oId1 As Object, ByVal oId2 As Object, ByVal stTable As String, ByVal dDateMin As Date, ByVal dDateMax As Date,
                                                  ByVal bOption1 As Boolean, ByVal stList As String, ByVal iPriceSource As Integer, ByVal stCurrency As String, ByVal bOption2 As Boolean, ByVal bOption3 As Boolean)
        Set_SGEmptyTable(stTable)
    End Sub

    ''' <summary>Loads into stTable the prices of the securities (filter stSQLWhere) between dDateMin and dDateMax: hidden in 026, the table is made empty.</summary>
    Public Sub SecurityTSGraph_DataTableOfPrice(ByVal eRefreshType As RefreshType, ByVal stTable As String, ByVal dDateMin As Date, ByVal dDateMax As Date, ByVal stSQLWhere As String,
                                                ByVal stCurrency As String, ByVal iRatio As Integer, ByVal iSource As Integer, ByVal bOption As Boolean)
        Set_SGEmptyTable(stTable)
    End Sub

    ''' <summary>Loads into stTable the cash flows of the accounts' security transactions between dDateMin and dDateMax: hidden in 026, the table is made empty.</summary>
    Public Sub SecurityTSGraph_DataTableOfTSCashFlow(ByVal oId1 As Object, ByVal oId2 As Object, ByVal stCurrency As String, ByVal stTable As String, ByVal stTable2 As String,
                                                     ByVal dDateMin As Date, ByVal dDateMax As Date)
        Set_SGEmptyTable(stTable)
    End Sub

    ''' <summary>Adds to the delta series the change of the row oRow (columns stFields) between dDateMin and dDateMax: the series are hidden in 026, nothing is added.</summary>
    Public Sub SecurityTSGraph_DataTableOfDelta(ByVal oRow As DataRow, ByVal stFields As String, ByVal stTitle As String, ByVal dDateMin As Date, ByVal dDateMax As Date,
                                                ByVal slSymbols As SortedList, ByVal bOption As Boolean)
    End Sub

    Private Sub Set_SGEmptyTable(ByVal stTable As String)
        If String.IsNullOrEmpty(stTable) Then Return
        If oDataSetMain.Tables.Contains(stTable) Then oDataSetMain.Tables(stTable).Clear() Else oDataSetMain.Tables.Add(stTable)
    End Sub

End Module
