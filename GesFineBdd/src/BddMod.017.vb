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

    ''' <summary>Table and column names 017 reads (hidden in the first commit: each holds its own name).</summary>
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

End Module
