' Accounts as the account panel (032_SelectAccount) gives them to the other parts: the nodes of its tree hold
' AccountHolder tags (ReturnControlOfItems / ReturnAllItems).
Partial Public Module BddMod

    ''' <summary>
    ''' The account associated with oAccount (its iIdCurrentAssociated: the current account of a card, a cheque
    ''' book or cash), looked up among the account nodes of oTreeView; an empty AccountHolder when it is not there.
    ''' </summary>
    Public Function Get_AccountAssociate(ByVal oTreeView As TreeView, ByVal oAccount As AccountHolder) As AccountHolder
        If oTreeView IsNot Nothing AndAlso oAccount.iIdCurrentAssociated > 0 Then
            For Each oNodeHolder As TreeNode In oTreeView.Nodes
                For Each oNode As TreeNode In oNodeHolder.Nodes
                    If TypeOf oNode.Tag Is AccountHolder AndAlso CType(oNode.Tag, AccountHolder).iIdAccount = oAccount.iIdCurrentAssociated Then Return CType(oNode.Tag, AccountHolder)
                Next
            Next
        End If
        Return New AccountHolder With {.stNameDecrypted = String.Empty, .stNameCrypted = String.Empty}
    End Function

End Module
