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

    ''' <summary>
    ''' Fills oComboBox (through the table stTable of oDataSetMain: Id, Name) with the accounts of the holder ticked in the
    ''' holder panel, in the account panel's order (TA_account), the archived ones only when bWithArchived (or when it
    ''' is iIdSelected), after an empty item (Id 0) when bWithNone; iIdSelected is selected. What bOption1, bOption2
    ''' and bOption3 ask for is not known from the callers: they change nothing.
    ''' </summary>
    Public Sub Get_AccountCombo(ByVal oComboBox As ComboBox, ByVal stTable As String, ByVal bWithNone As Boolean, ByVal iIdSelected As Integer, ByVal bWithArchived As Boolean, ByVal bOption1 As Boolean, ByVal bOption2 As Boolean, ByRef bGlobalInProgress As Boolean, ByVal bOption3 As Boolean)
        bGlobalInProgress = True
        Try
            Dim oTable As New DataTable(stTable)
            oTable.Columns.Add("Id", GetType(Integer))
            oTable.Columns.Add("Name", GetType(String))
            If bWithNone Then oTable.Rows.Add(0, String.Empty)
            Dim oParameters As New ParametersSQL
            oParameters.Add("@holder", Get_IdHolderChecked(), DbType.Int32)
            LoadTableBddInTableDts("Account_Combo", "SELECT * FROM TA_account WHERE id_holder = @holder ORDER BY Affichage", oConnection, oDataSetMain, oParameters)
            For Each oRow As DataRow In oDataSetMain.Tables("Account_Combo").Rows
                Dim oAccount As AccountHolder = Get_AccountStructureFromDataRow(oRow)
                If oAccount.bArchived AndAlso Not bWithArchived AndAlso oAccount.iIdAccount <> iIdSelected Then Continue For
                oTable.Rows.Add(oAccount.iIdAccount, oAccount.stNameDecrypted)
            Next
            oDataSetMain.Tables.Remove("Account_Combo")
            If oDataSetMain.Tables.Contains(stTable) Then oDataSetMain.Tables.Remove(stTable)
            oDataSetMain.Tables.Add(oTable)
            oComboBox.DataSource = Nothing
            oComboBox.DisplayMember = "Name"
            oComboBox.ValueMember = "Id"
            oComboBox.DataSource = oTable
            If oTable.Select("Id = " & iIdSelected).Length > 0 Then oComboBox.SelectedValue = iIdSelected Else oComboBox.SelectedIndex = -1
        Finally
            bGlobalInProgress = False
        End Try
    End Sub

End Module
