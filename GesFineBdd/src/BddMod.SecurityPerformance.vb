' Members only 024_MainSecurityPerfo (the realised performance of the securities) asks for: its grouping, its tree grid
' (built, translated, styled, filled, regrouped, expanded) and the security ids of its filters.
Partial Public Module BddMod

    ''' <summary>How the performance tree is grouped (the order of the grouping combo).</summary>
    Public Enum PerfoTSGroupingBy
        ByMarketSector
        ByMarketSectorDetail
        ByMarketDetailMarketSector
        ByMarket
        ByMarketSpread
    End Enum

    ''' <summary>The value columns of the performance tree grid (after the tree column).</summary>
    Private ReadOnly astTGVTSColumns As String() = {"BuyAmount", "SellAmount", "Coupon", "Gain", "Perfo", "PerfoNet"}

    ''' <summary>Fills oComboBox with the PerfoTSGroupingBy members in order; iIndex selected (the first when out of range).</summary>
    Public Sub Get_PerfoTSGroupingByCombo(ByVal oComboBox As ComboBox, ByVal iIndex As Integer, ByRef bGlobalInProgress As Boolean)
        bGlobalInProgress = True
        Try
            oComboBox.Items.Clear()
            For Each stName As String In [Enum].GetNames(GetType(PerfoTSGroupingBy))
                oComboBox.Items.Add(oRM.GetString("PerfoTSGroupingBy_" & stName))
            Next
            oComboBox.SelectedIndex = If(iIndex >= 0 AndAlso iIndex < oComboBox.Items.Count, iIndex, 0)
        Finally
            bGlobalInProgress = False
        End Try
    End Sub

    ''' <summary>The tree grid of the security performance: the tree column and the value columns.</summary>
    Public Function TGV_BuildTGVTS() As AdvancedDataGridView.TreeGridView
        Dim oTGV As New AdvancedDataGridView.TreeGridView With {.Dock = DockStyle.Fill, .AllowUserToAddRows = False, .AllowUserToDeleteRows = False, .AllowUserToResizeRows = False, .RowHeadersVisible = False, .MultiSelect = False, .ReadOnly = True}
        oTGV.Columns.Add(New AdvancedDataGridView.TreeGridColumn With {.Name = "Group", .ReadOnly = True})
        For Each stName As String In astTGVTSColumns
            oTGV.Columns.Add(New DataGridViewTextBoxColumn With {.Name = stName, .ReadOnly = True})
        Next
        Return oTGV
    End Function

    ''' <summary>The headers of the performance tree grid: the tree column is named after the grouping chosen in oCombo.</summary>
    Public Sub Translate_TGV_TS(ByVal oTGV As AdvancedDataGridView.TreeGridView, ByVal oCombo As ToolStripComboBox)
        If oCombo IsNot Nothing AndAlso oCombo.SelectedItem IsNot Nothing Then oTGV.Columns(0).HeaderText = oCombo.SelectedItem.ToString
        For iCol As Integer = 1 To oTGV.Columns.Count - 1
            oTGV.Columns(iCol).HeaderText = oRM.GetString("TGVTS_" & oTGV.Columns(iCol).Name)
        Next
    End Sub

    ''' <summary>The look of the performance tree grid.</summary>
    Public Sub Presentation_TGV_TS(ByVal oTGV As AdvancedDataGridView.TreeGridView)
        With oTGV
            .Font = oFontMain
            .BackgroundColor = GesFineColor.ColorGraphBack
            .AlternatingRowsDefaultCellStyle.BackColor = GesFineColor.ColorBackAlterRow
            .DefaultCellStyle.ForeColor = GesFineColor.ColorText
            For iCol As Integer = 1 To .Columns.Count - 1
                .Columns(iCol).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            Next
        End With
    End Sub

    ''' <summary>
    ''' Builds the nodes of the performance tree from the security transactions of stTable at dDate: one node an account,
    ''' under it one node a security (the securities' market and sector, by which the groupings are named, are held by no
    ''' table). Their TSTag carries the amounts that TGV_CalculTSOp1 shows and TGV_CalculTSRegroup1 sums.
    ''' </summary>
    Public Sub TGV_BuildTreeTSPerfo(ByVal oTGV As AdvancedDataGridView.TreeGridView, ByVal oNodes As AdvancedDataGridView.TreeGridNodeCollection, ByVal eGroupingBy As PerfoTSGroupingBy,
                                    ByVal dDate As Date, ByVal stTable As String, ByVal stAccountModuleSelected As String, ByVal oSecurityStock() As SecurityStock, ByVal alAccounts As ArrayList)
        Dim oGroups As New Dictionary(Of String, AdvancedDataGridView.TreeGridNode)
        For Each aoRows As DataRow() In Get_TSTreeRows(stTable, alAccounts, Nothing, dDate)
            Dim oTag As TSTag = Get_TSTagOfRows(aoRows, dDate, oSecurityStock)
            Get_TSNode(oNodes, oGroups, Get_TSAccountLabel(oTag.strAccount), New TSTag With {.strAccount = oTag.strAccount}).Nodes.Add(oTag.strSecurity.stName).Tag = oTag
        Next
    End Sub

    ''' <summary>
    ''' Calculates the amounts of the security nodes from their transactions (stTable, stTableStock). The
    ''' transactions' columns are hidden in 026_MainSecurityTS: the tags are left as they are and only shown.
    ''' </summary>
    Public Sub TGV_CalculTSOp1(ByVal oTGV As AdvancedDataGridView.TreeGridView, ByVal oNodes As AdvancedDataGridView.TreeGridNodeCollection, ByVal bOption1 As Boolean, ByVal bNew As Boolean, ByVal stTable As String, ByVal stTableStock As String)
        For Each oNode As AdvancedDataGridView.TreeGridNode In oNodes
            If oNode.HasChildren Then
                TGV_CalculTSOp1(oTGV, oNode.Nodes, bOption1, bNew, stTable, stTableStock)
            ElseIf TypeOf oNode.Tag Is TSTag Then
                TGV_ShowTSTag(oNode)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Regroups one level (iLevel, 1 = first): each node of that level that has sub-nodes gets in its tag the sums
    ''' of its sub-nodes' amounts (buy, sell, coupon, divisor) and the largest decimals of their accounts, then shows them.
    ''' </summary>
    Public Sub TGV_CalculTSRegroup1(ByVal oTGV As AdvancedDataGridView.TreeGridView, ByVal oNodes As AdvancedDataGridView.TreeGridNodeCollection, ByVal iLevel As Integer, ByVal dDate As Date, ByVal bOption1 As Boolean, ByVal bNew As Boolean)
        For Each oNode As AdvancedDataGridView.TreeGridNode In oNodes
            If oNode.Level < iLevel Then
                TGV_CalculTSRegroup1(oTGV, oNode.Nodes, iLevel, dDate, bOption1, bNew)
            ElseIf oNode.Level = iLevel AndAlso oNode.HasChildren Then
                Dim oTag As TSTag = If(TypeOf oNode.Tag Is TSTag, CType(oNode.Tag, TSTag), New TSTag)
                oTag.strTS = New TSTransaction
                oTag.dcCoupon = 0
                oTag.dcSumDivisorToAnnualIndicator = 0
                For Each oChild As AdvancedDataGridView.TreeGridNode In oNode.Nodes
                    If Not TypeOf oChild.Tag Is TSTag Then Continue For
                    Dim oChildTag As TSTag = CType(oChild.Tag, TSTag)
                    oTag.strTS.dcBuyAmount += oChildTag.strTS.dcBuyAmount
                    oTag.strTS.dcSellAmount += oChildTag.strTS.dcSellAmount
                    oTag.dcCoupon += oChildTag.dcCoupon
                    oTag.dcSumDivisorToAnnualIndicator += oChildTag.dcSumDivisorToAnnualIndicator
                    If oTag.strAccount.iNbDecimalMax < oChildTag.strAccount.iNbDecimalMax Then oTag.strAccount.iNbDecimalMax = oChildTag.strAccount.iNbDecimalMax
                    If oTag.strAccount.iNbDecimalDisplay < oChildTag.strAccount.iNbDecimalDisplay Then oTag.strAccount.iNbDecimalDisplay = oChildTag.strAccount.iNbDecimalDisplay
                Next
                oNode.Tag = oTag
                TGV_ShowTSTag(oNode)
            End If
        Next
    End Sub

    ''' <summary>Writes a node's amounts (its TSTag) in its cells: buy, sell, coupon, gain, gross % and net %.</summary>
    Private Sub TGV_ShowTSTag(ByVal oNode As AdvancedDataGridView.TreeGridNode)
        Dim oTag As TSTag = CType(oNode.Tag, TSTag)
        Dim iMax As Integer = oTag.strAccount.iNbDecimalMax, iDisplay As Integer = oTag.strAccount.iNbDecimalDisplay
        Dim dcGain As Decimal = oTag.strTS.dcSellAmount - Math.Abs(oTag.strTS.dcBuyAmount) + oTag.dcCoupon
        oNode.Cells(1).Value = FormatNumber_Transaction(oTag.strTS.dcBuyAmount, iMax, iDisplay, True, False)
        oNode.Cells(2).Value = FormatNumber_Transaction(oTag.strTS.dcSellAmount, iMax, iDisplay, True, False)
        oNode.Cells(3).Value = FormatNumber_Transaction(oTag.dcCoupon, iMax, iDisplay, True, False)
        oNode.Cells(4).Value = FormatNumber_Transaction(dcGain, iMax, iDisplay, True, False)
        oNode.Cells(5).Value = If(oTag.strTS.dcBuyAmount <> 0, FormatNumber_Transaction(dcGain / Math.Abs(oTag.strTS.dcBuyAmount) * 100, 2, 2, True, False) & "%", oRM.GetString("stNA"))
        oNode.Cells(6).Value = If(oTag.dcSumDivisorToAnnualIndicator <> 0, FormatNumber_Transaction(dcGain / Math.Abs(oTag.dcSumDivisorToAnnualIndicator) * 100, 2, 2, True, False) & "%", oRM.GetString("stNA"))
    End Sub

    ''' <summary>The default expansion of the performance tree: the nodes of the first (bLevel1), second (bLevel2) and third (bLevel3) level are expanded.</summary>
    Public Sub TGV_BuildTreeTSExpand(ByVal oTGV As AdvancedDataGridView.TreeGridView, ByVal bLevel1 As Boolean, ByVal bLevel2 As Boolean, ByVal bLevel3 As Boolean)
        TGV_ExpandTSLevels(oTGV.Nodes, New Boolean() {bLevel1, bLevel2, bLevel3})
    End Sub

    Private Sub TGV_ExpandTSLevels(ByVal oNodes As AdvancedDataGridView.TreeGridNodeCollection, ByVal abLevels As Boolean())
        For Each oNode As AdvancedDataGridView.TreeGridNode In oNodes
            If oNode.Level >= 1 AndAlso oNode.Level <= abLevels.Length AndAlso abLevels(oNode.Level - 1) AndAlso oNode.HasChildren Then
                oNode.Expand()
                TGV_ExpandTSLevels(oNode.Nodes, abLevels)
            End If
        Next
    End Sub

End Module
