' The members 017_MainBudgetReal (budget realised) calls that the library did not hold.
Partial Public Module BddMod

    ''' <summary>How a select plug-in ticks its tree when the multi-account mode is switched (ApplyMultiModeTicking).</summary>
    Public Enum TickingMode
        ROOT_MODE
        GRAND_PARENT_MODE
    End Enum

    ''' <summary>The tree level Treeview_CtrlAllCheckUnCheck checks in each select plug-in (the root's children).</summary>
    Public Enum SubPluginMode
        ROOTCATEGORY_MODE = 1
        ROOTMARKER_MODE = 1
        ROOTTHIRDPARTY_MODE = 1
    End Enum

    ''' <summary>Table and column names 017 reads (hidden: each holds its own name).</summary>
    Public NotInheritable Class DbTableName
        Public Const A_PARTY As String = "A_PARTY"
    End Class

    Public NotInheritable Class DbCol
        Public Const PerID As String = "PerID"
        Public Const REF As String = "REF"
    End Class

    ''' <summary>Not known (the period the budget shows by closing date): the current year.</summary>
    Public Sub Get_DateForPeriodDisplay(ByRef dDateStart As Date, ByRef dDateEnd As Date)
        dDateStart = New Date(Date.Today.Year, 1, 1)
        dDateEnd = New Date(Date.Today.Year, 12, 31)
    End Sub

    ''' <summary>Not known (the marker filter of the budget query between two versions and dates): no filter.</summary>
    Public Function Get_Marker_StringWhereDateFilter(ByVal oTreeView As TreeView, ByVal iMin As Integer, ByVal iMax As Integer, ByVal dDateStart As Date, ByVal dDateEnd As Date, ByVal stCategoryType As String, ByVal bAllChecked As Boolean) As String
        Return String.Empty
    End Function

    ''' <summary>The currency the ticked accounts of the tree share (String.Empty when they do not); iColumn: not known.</summary>
    Public Function Get_AccountCommonCurrency(ByVal oTreeView As TreeView, ByVal iColumn As Integer) As String
        Dim stCurrency As String = Nothing
        If oTreeView IsNot Nothing Then
            For Each oHolder As TreeNode In oTreeView.Nodes
                For Each oNode As TreeNode In oHolder.Nodes
                    If Not oNode.Checked OrElse Not TypeOf oNode.Tag Is AccountHolder Then Continue For
                    If stCurrency Is Nothing Then stCurrency = CType(oNode.Tag, AccountHolder).stCurrency
                    If stCurrency <> CType(oNode.Tag, AccountHolder).stCurrency Then Return String.Empty
                Next
            Next
        End If
        Return If(stCurrency, String.Empty)
    End Function

    ''' <summary>Not known (the third parties with transactions between two dates, by a hidden source): the combo is emptied.</summary>
    Public Sub Get_ThirdPartyAllCombo(ByVal oComboBox As ComboBox, ByVal stSource As String, ByVal dDateMin As Date, ByVal dDateMax As Date, ByVal stSelected As String, ByRef bInProgress As Boolean)
        oComboBox.Items.Clear()
    End Sub

    ''' <summary>Not known (the ids of the third parties the budget filters on, for the account book it opens): none.</summary>
    Public Sub Get_TagThirdParty(ByRef stListIdThirdParty As String)
        stListIdThirdParty = String.Empty
    End Sub

    ''' <summary>The ids 017 stores as the third party of rows that have none (expense, income; hidden in the first
    ''' commit: each holds its own name).</summary>
    Public ReadOnly Jalsazo_App13 As String = "Jalsazo_App13"
    Public ReadOnly Jalsazo_App14 As String = "Jalsazo_App14"

    ''' <summary>The tree grid of budget against real (017): the tree column, the amount, its share, the number of
    ''' transactions, the gap to the year before and its rate, then an amount and a rate for each year compared.</summary>
    Public Function TGV_BuildTGVBR(ByVal iNbYearCompared As Integer) As AdvancedDataGridView.TreeGridView
        Dim oTGV As New AdvancedDataGridView.TreeGridView With {.Dock = DockStyle.Fill, .AllowUserToAddRows = False, .RowHeadersVisible = False, .ReadOnly = True}
        oTGV.Columns.Add(New AdvancedDataGridView.TreeGridColumn With {.Name = "Category"})
        For iCol As Integer = 1 To 5 + 2 * Math.Max(iNbYearCompared, 0)
            oTGV.Columns.Add(New DataGridViewTextBoxColumn With {.Name = "BR" & iCol})
        Next
        Return oTGV
    End Function

    ''' <summary>A node showing stText, to be added to a tree grid's nodes (iLevel: not known).</summary>
    Public Function TGV_AddNodeText(ByVal stText As String, ByVal iLevel As Integer) As AdvancedDataGridView.TreeGridNode
        Return New AdvancedDataGridView.TreeGridNode().Nodes.Add(stText)
    End Function

    ''' <summary>Unless bDisplay, removes the nodes from level iLevel down whose column iColumn holds no value and
    ''' that keep no child (the categories without amounts).</summary>
    Public Sub TGV_BuildCatWithoutValue(ByVal oNodes As AdvancedDataGridView.TreeGridNodeCollection, ByVal eGroupingBy As BudgetGroupingBy, ByVal iLevel As Integer, ByVal iColumn As Integer, ByVal bDisplay As Boolean)
        If bDisplay Then Return
        For i As Integer = oNodes.Count - 1 To 0 Step -1
            Dim oNode As AdvancedDataGridView.TreeGridNode = oNodes(i)
            TGV_BuildCatWithoutValue(oNode.Nodes, eGroupingBy, iLevel, iColumn, bDisplay)
            If oNode.Level >= iLevel AndAlso Not oNode.HasChildren AndAlso String.IsNullOrEmpty(Convert.ToString(oNode.Cells(iColumn).Value)) Then oNodes.RemoveAt(i)
        Next
    End Sub

End Module
