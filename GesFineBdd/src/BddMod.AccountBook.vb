' Library members only 012_MainAccountBook uses.
Partial Public Module BddMod

#Region "Hidden strings (stand-ins)"
    ' The account book names some tables, columns and settings keys through members of BddMod whose texts are
    ' hidden: Get_EnumDesign(id) (table and column names) and the constants below. These are stand-ins: they
    ' decode nothing; Get_EnumDesign returns the id's decimal text, each constant its own name.

    ''' <summary>Stand-in for the hidden names of the account book's tables and columns: the id's decimal text.</summary>
    Public Function Get_EnumDesign(ByVal iId As Integer) As String
        Return iId.ToString(Globalization.CultureInfo.InvariantCulture)
    End Function

    Public Const StNameNode As String = "StNameNode"
    Public Const TABLE_PAYMENT As String = "TABLE_PAYMENT"
    Public Const TABLE_FUTUR As String = "TABLE_FUTUR"
    Public Const TABLE_PAYMENT_FUTUR As String = "TABLE_PAYMENT_FUTUR"
    Public Const XCB_DateMin As String = "XCB_DateMin"
    Public Const XCB_DateMax As String = "XCB_DateMax"
    Public Const XCB_TBAccount As String = "XCB_TBAccount"
    Public Const CST_XA_AccountMinus1 As String = "CST_XA_AccountMinus1"
#End Region

#Region "Markers, third parties and addresses of the transaction dialogs (012, 015)"

    ''' <summary>A change of the markers of a transaction made in the transaction dialog.</summary>
    Public Structure MarkerUpd
        Public strMarker As Marker
        Public iIdTransaction As Integer
        Public UpdateKind As UpdateType
    End Structure

    ''' <summary>A change of a third party's address made in the transaction dialog.</summary>
    Public Structure AddressUpd
        Public strAddress As Address
        Public iIDTP As Integer
        Public stTPCrypted As String
        Public UpdateKind As UpdateType
    End Structure

    ''' <summary>The legal kind of an address (0: none); its text is "GenreLegal_" and its number.</summary>
    Public Enum GenreLegal
        None
    End Enum

    ''' <summary>
    ''' Fills oTreeView with the markers of the holder ticked in the holder panel (the markers of its channel in
    ''' r_SelectMarker), keyed by id, each Tag a Marker, image the square of its colour.
    ''' </summary>
    Public Sub TVMarkerLoad(ByVal oTreeView As TreeView)
        Dim iChannel As Integer = Get_IdHolderChecked()
        Dim oParameters As New ParametersSQL
        oParameters.Add("@channel", iChannel, DbType.Int32)
        LoadTableBddInTableDts("MarkerTree_Bdd", "SELECT DISTINCT m.idmrk, m.name_crypt, m.color FROM t_" & C_PLUGIN_MARKER & " m INNER JOIN r_" & C_PLUGIN_MARKER & " r ON r.idmrk = m.idmrk WHERE r.idchannel = @channel ORDER BY m.idmrk", oConnection, oDataSetMain, oParameters)
        oTreeView.BeginUpdate()
        Try
            oTreeView.Nodes.Clear()
            For Each oRow As DataRow In oDataSetMain.Tables("MarkerTree_Bdd").Rows
                Dim oMarker As New Marker With {.iIdMarker = CInt(oRow("idmrk")), .stNameCrypted = oRow("name_crypt").ToString, .oColor = Color.FromArgb(CInt(If(Get_RowValue(oRow, "color"), GesFineColor.ColorMarkerDefault.ToArgb())))}
                Try
                    oMarker.stNameDecrypted = Get_MarkerEncrypt(iChannel).DecryptData(oMarker.stNameCrypted)
                Catch ex As Exception
                    oMarker.stNameDecrypted = oMarker.stNameCrypted
                End Try
                TVMarkerColor(oIcon.ImageList_mrk, oMarker.oColor)
                Dim oNode As TreeNode = oTreeView.Nodes.Add(oMarker.iIdMarker.ToString, oMarker.stNameDecrypted, oMarker.oColor.ToArgb().ToString)
                oNode.SelectedImageKey = oNode.ImageKey
                oNode.Tag = oMarker
            Next
        Finally
            oTreeView.EndUpdate()
            oDataSetMain.Tables.Remove("MarkerTree_Bdd")
        End Try
    End Sub

    ''' <summary>
    ''' The marker named stName of the holder (added with the colour oColor when there is none of that name, and its
    ''' node to the tree); its id in iIdMarker. iIdAccount changes nothing (the markers are the holder's).
    ''' </summary>
    Public Sub TVMarkerAddSub(ByVal iIdAccount As Integer, ByVal oTreeView As TreeView, ByVal stName As String, ByVal oColor As Color, ByRef iIdMarker As Integer)
        If String.IsNullOrEmpty(stName) Then Return
        If oTreeView IsNot Nothing Then
            For Each oNode As TreeNode In oTreeView.Nodes
                If String.Equals(oNode.Text, stName.Trim, StringComparison.CurrentCultureIgnoreCase) AndAlso TypeOf oNode.Tag Is Marker Then
                    iIdMarker = CType(oNode.Tag, Marker).iIdMarker
                    Return
                End If
            Next
        End If
        Dim iChannel As Integer = Get_IdHolderChecked()
        Dim oParameters As New ParametersSQL
        oParameters.Add("@Name", Get_MarkerEncrypt(iChannel).EncryptData(stName.Trim), DbType.String)
        oParameters.Add("@Color", oColor.ToArgb(), DbType.Int32)
        oParameters.Add("@Channel", iChannel, DbType.Int32)
        If Not ExecuteSQLNonQuery("INSERT INTO t_" & C_PLUGIN_MARKER & " (name_crypt, color) VALUES (@Name, @Color);" &
                                  "INSERT INTO r_" & C_PLUGIN_MARKER & " (idmrk, idele, idchannel) VALUES (last_insert_rowid(), 0, @Channel);",
                                  oConnection, True, True, True, oParameters) Then Return
        iIdMarker = Get_IdMaxTableNoInDataset("idmrk", Nothing, Nothing, "t_" & C_PLUGIN_MARKER, oConnection, oDataSetMain)
        If oTreeView IsNot Nothing Then
            TVMarkerColor(oIcon.ImageList_mrk, oColor)
            oTreeView.Nodes.Add(iIdMarker.ToString, stName.Trim, oColor.ToArgb().ToString).Tag = New Marker With {.iIdMarker = iIdMarker, .oColor = oColor, .stNameDecrypted = stName.Trim}
        End If
    End Sub

    ''' <summary>Puts the ticked markers first in their tree (each group by name); oNodeOrEvent: a node of the tree or the event of a tick.</summary>
    Public Sub TVMarkerSortOnCheck(ByVal oNodeOrEvent As Object)
        Dim oNode As TreeNode = If(TypeOf oNodeOrEvent Is TreeViewEventArgs, CType(oNodeOrEvent, TreeViewEventArgs).Node, TryCast(oNodeOrEvent, TreeNode))
        If oNode Is Nothing OrElse oNode.TreeView Is Nothing Then Return
        Dim oTreeView As TreeView = oNode.TreeView
        Dim aoNodes As TreeNode() = oTreeView.Nodes.Cast(Of TreeNode).OrderBy(Function(n) If(n.Checked, 0, 1)).ThenBy(Function(n) n.Text, StringComparer.CurrentCultureIgnoreCase).ToArray()
        oTreeView.BeginUpdate()
        oTreeView.Nodes.Clear()
        oTreeView.Nodes.AddRange(aoNodes)
        oTreeView.EndUpdate()
        oTreeView.SelectedNode = oNode
    End Sub

    ''' <summary>
    ''' The statements that save the marker changes aMarkerUpd of transactions. The table that joins transactions to
    ''' markers is hidden in 012: no statement is made.
    ''' </summary>
    Public Function Get_SQLUpdateMarker(ByVal aMarkerUpd As ArrayList, ByVal eKind As TCorTCPorTSO) As String
        Return String.Empty
    End Function

    ''' <summary>" AND stColumn IN (ticked markers)" for a filter by the marker tree; String.Empty when every marker is ticked (bAllChecked).</summary>
    Public Function Get_Marker_StringWhere(ByVal oTreeView As TreeView, ByVal eKind As Object, ByVal bAllChecked As Boolean, ByVal stColumn As String) As String
        If bAllChecked OrElse oTreeView Is Nothing Then Return String.Empty
        Dim oIds As New List(Of String)
        For Each oNode As TreeNode In oTreeView.Nodes
            If oNode.Checked AndAlso TypeOf oNode.Tag Is Marker Then oIds.Add(CType(oNode.Tag, Marker).iIdMarker.ToString)
        Next
        Return " AND " & stColumn & " IN (" & If(oIds.Count = 0, "NULL", String.Join(",", oIds)) & ")"
    End Function

    ''' <summary>
    ''' The third parties of the account iIdAccount for a credit (bCredit) or a debit (ThirdPartyMoneyTable, names
    ''' decrypted, sorted), after an empty item (0) when bWithNone; iIdSelected selected.
    ''' </summary>
    Public Sub Get_ThirdPartyCombo(ByVal oComboBox As ComboBox, ByVal stTable As String, ByVal iIdAccount As Integer, ByVal bCredit As Boolean, ByVal bWithNone As Boolean, ByVal iIdSelected As Integer, ByRef bGlobalInProgress As Boolean)
        Dim oParameters As New ParametersSQL
        oParameters.Add("@account", iIdAccount, DbType.Int32)
        oParameters.Add("@credit", bCredit, DbType.Boolean)
        LoadTableBddInTableDts("ThirdParty_Combo_Bdd", "SELECT Id, NameCrypted FROM ThirdPartyMoneyTable WHERE IdAccount = @account AND Credit = @credit", oConnection, oDataSetMain, oParameters)
        Dim oCrypt As New GesFineClass.EncryptData(Get_StringId(0, Integer.MaxValue), Get_StringId(iIdAccount, Integer.MaxValue))
        Dim oTable As DataTable = New_IdNameTable(stTable, oComboBox, GetType(Integer))
        If bWithNone Then oTable.Rows.Add(0, String.Empty)
        For Each oRow As DataRow In oDataSetMain.Tables("ThirdParty_Combo_Bdd").Rows.Cast(Of DataRow).OrderBy(Function(r) oCrypt.DecryptData(r("NameCrypted").ToString), StringComparer.CurrentCultureIgnoreCase)
            oTable.Rows.Add(oRow("Id"), oCrypt.DecryptData(oRow("NameCrypted").ToString))
        Next
        oDataSetMain.Tables.Remove("ThirdParty_Combo_Bdd")
        Fill_IdNameCombo(oComboBox, oTable, iIdSelected, bGlobalInProgress)
    End Sub

    ''' <summary>" AND iIdThirdParty IN (ticked third parties)" for a filter by the third-party tree; String.Empty when every one is ticked.</summary>
    Public Function Get_ThirdParty_StringWhere(ByVal oTreeView As TreeView, ByVal bAllChecked As Boolean) As String
        If bAllChecked OrElse oTreeView Is Nothing Then Return String.Empty
        Dim oIds As New List(Of String)
        Dim oStack As New Stack(Of TreeNode)(oTreeView.Nodes.Cast(Of TreeNode))
        While oStack.Count > 0
            Dim oNode As TreeNode = oStack.Pop()
            If oNode.Checked AndAlso TypeOf oNode.Tag Is ThirdParty AndAlso CType(oNode.Tag, ThirdParty).iIdThirdParty IsNot Nothing Then oIds.AddRange(CType(oNode.Tag, ThirdParty).iIdThirdParty.Select(Function(i) i.ToString))
            For Each oChild As TreeNode In oNode.Nodes
                oStack.Push(oChild)
            Next
        End While
        Return " AND iIdThirdParty IN (" & If(oIds.Count = 0, "NULL", String.Join(",", oIds.Distinct)) & ")"
    End Function

    ''' <summary>The text of a legal kind of address ("GenreLegal_" and its number); String.Empty for none.</summary>
    Public Function Get_Genre(ByVal oKind As Object) As String
        Dim iKind As Integer = CInt(If(oKind, 0))
        If iKind <= 0 Then Return String.Empty
        Return If(oRM.GetString("GenreLegal_" & iKind.ToString(Globalization.CultureInfo.InvariantCulture)), String.Empty)
    End Function

    ''' <summary>The address of the third party iIdThirdParty (ThirdPartyMoneyTable.IdAddress); an empty one when it has none.</summary>
    Public Function Get_AddressFromTP(ByVal iIdThirdParty As Integer) As Address
        Dim oParameters As New ParametersSQL
        oParameters.Add("@tp", iIdThirdParty, DbType.Int32)
        Dim iIdAddress As Integer = CInt(If(Get_Scalar("SELECT IdAddress FROM ThirdPartyMoneyTable WHERE Id = @tp", oParameters), 0))
        If iIdAddress = 0 Then Return New Address With {.stNameDecrypted = String.Empty}
        Dim oAddress As Address = Get_AddressFromId(iIdAddress)
        If oAddress.stNameDecrypted Is Nothing Then oAddress.stNameDecrypted = String.Empty
        Return oAddress
    End Function

    ''' <summary>The address of a row of the address table (its Id and IdHolder columns).</summary>
    Public Function Get_AddressFromDataRow(ByVal oRow As DataRow, ByVal bDecrypt As Boolean) As Address
        Dim oAddress As New Address With {.stNameDecrypted = String.Empty}
        If oRow Is Nothing Then Return oAddress
        oAddress.iIdAddress = CInt(If(Get_RowValue(oRow, Get_ColumnNameId()), 0))
        oAddress.iIdHolder = CInt(If(Get_RowValue(oRow, Get_ColumnNameIdHolder()), 0))
        Return oAddress
    End Function

    ''' <summary>
    ''' The address named stName of the holder. The columns of the address book's names are the address book's (014)
    ''' and not known here: an empty address.
    ''' </summary>
    Public Function Get_AddressFromName(ByVal stName As String, ByVal iIdHolder As Integer) As Address
        Return New Address With {.iIdHolder = iIdHolder, .stNameDecrypted = String.Empty}
    End Function

    ''' <summary>The addresses whose name holds stText (the names' columns are the address book's, 014: none is known).</summary>
    Public Function Get_AddressLikeText(ByVal stText As String) As Address()
        Return New Address() {}
    End Function

    ''' <summary>The tooltip of an address: its name (and the text stValue when given).</summary>
    Public Function Get_AddressTooltip(ByVal oAddress As Address, ByVal stValue As String) As String
        Return String.Join(Environment.NewLine, New String() {Get_Genre(oAddress.oKind) & If(Get_Genre(oAddress.oKind) = String.Empty, String.Empty, " ") & If(oAddress.stNameDecrypted, String.Empty), If(stValue, String.Empty)}.Where(Function(s) s.Trim <> String.Empty))
    End Function

    ''' <summary>The statements that give the third parties of aAddressUpd their address (deleted: none).</summary>
    Public Function Get_SQLUpdateAddressTP(ByVal aAddressUpd As ArrayList) As String
        Dim oSQL As New Text.StringBuilder
        For Each oUpd As AddressUpd In aAddressUpd
            If oUpd.iIDTP <= 0 Then Continue For
            Dim stAddress As String = If(oUpd.UpdateKind = UpdateType.Delete OrElse oUpd.strAddress.iIdAddress = 0, "NULL", oUpd.strAddress.iIdAddress.ToString(Globalization.CultureInfo.InvariantCulture))
            oSQL.AppendLine("UPDATE ThirdPartyMoneyTable SET IdAddress = " & stAddress & " WHERE Id = " & oUpd.iIDTP.ToString(Globalization.CultureInfo.InvariantCulture) & ";")
        Next
        Return oSQL.ToString
    End Function

    ''' <summary>The holders linked to the account iIdAccount (TA_account).</summary>
    Public Function Get_EventIdHolder(ByVal iIdAccount As Integer) As Integer()
        Dim oParameters As New ParametersSQL
        oParameters.Add("@account", iIdAccount, DbType.Int32)
        LoadTableBddInTableDts("EventIdHolder_Bdd", "SELECT id_holder FROM TA_account WHERE id_account = @account", oConnection, oDataSetMain, oParameters)
        Dim aiHolders As Integer() = oDataSetMain.Tables("EventIdHolder_Bdd").Rows.Cast(Of DataRow).Select(Function(r) CInt(r(0))).ToArray()
        oDataSetMain.Tables.Remove("EventIdHolder_Bdd")
        Return aiHolders
    End Function

    ''' <summary>True when the account iIdAccount is linked to the holder ticked in the holder panel.</summary>
    Public Function Ctrl_IfAccountAssociedToCurrentHolder(ByVal iIdAccount As Integer) As Boolean
        Return Get_EventIdHolder(iIdAccount).Contains(Get_IdHolderChecked())
    End Function

    ''' <summary>The rate of the currency stCurrency against the reference currency on dDate (its last known rate then, 018's Get_CurrencyValueDateInfOrEgal); 1 for the reference currency, 0 when none is known.</summary>
    Public Function Get_CurrencyDateValueData(ByVal stCurrency As String, ByVal dDate As Date) As Decimal
        If String.IsNullOrEmpty(stCurrency) Then Return 0D
        If String.Equals(stCurrency, Get_CurrencyRefIso(), StringComparison.OrdinalIgnoreCase) Then Return 1D
        Return Get_CurrencyValueDateInfOrEgal(stCurrency, dDate, True)
    End Function

#End Region

#Region "Account book layout (012)"

    ''' <summary>
    ''' Shows the two zones of the account book's split (Panel1: the future transactions, Panel2: the past ones):
    ''' a zone is hidden when its flag asks for it (never both); with bSetDistance the splitter goes to iDistance.
    ''' </summary>
    Public Sub Display_Zone12(ByVal oSplit As SplitContainer, ByVal bWithoutFutur As Boolean, ByVal bWithoutOld As Boolean, ByVal iDistance As Integer, ByVal bSetDistance As Boolean, ByRef bGlobalInProgress As Boolean)
        If oSplit Is Nothing Then Return
        bGlobalInProgress = True
        Try
            oSplit.Panel1Collapsed = bWithoutFutur AndAlso Not bWithoutOld
            oSplit.Panel2Collapsed = bWithoutOld AndAlso Not bWithoutFutur
            If bSetDistance AndAlso Not oSplit.Panel1Collapsed AndAlso Not oSplit.Panel2Collapsed AndAlso iDistance > oSplit.Panel1MinSize AndAlso iDistance < oSplit.Height - oSplit.Panel2MinSize Then oSplit.SplitterDistance = iDistance
        Finally
            bGlobalInProgress = False
        End Try
    End Sub

    ''' <summary>
    ''' Keeps the splitter distance of the account book's split in iDistance (when both zones show and the move is the
    ''' user's: neither flag is raised). What bSave and bOption ask for is not known.
    ''' </summary>
    Public Sub SplitContainer_SplitterMoved(ByVal oSplit As SplitContainer, ByVal bWithoutFutur As Boolean, ByVal bWithoutOld As Boolean, ByRef iDistance As Integer, ByVal bSave As Boolean, ByRef bInProgress As Boolean, ByRef bGlobalInProgress As Boolean, ByVal bOption As Boolean)
        If oSplit Is Nothing OrElse bInProgress OrElse bGlobalInProgress OrElse bWithoutFutur OrElse bWithoutOld Then Return
        iDistance = oSplit.SplitterDistance
    End Sub

#End Region

End Module
