Imports System.Globalization

' Members of BddMod that 038_SelectSecurity asks for (the security select panel and its dialogs).
' The security types the other security parts (021-031) read too are written here, from 038's callers.
Partial Public Module BddMod

    ' The security panel's settings (XML section and keys), its plug-in key and the table names it announces.
    Public Const stCatRoot_SecuritySetting As String = "SecuritySetting"
    Public Const stCatRoot_HelpNamespace As String = "HelpChmFile"
    Public Const stMultiOrSingleSelect As String = "MultiOrSingleSelect"
    Public Const stMultiOrSingleTicking As String = "MultiOrSingleTicking"
    Public Const stMultiOrSingleTickingList As String = "MultiOrSingleTickingList"
    Public Const stSelectSecurity As String = "SelectSecurity"
    Public Const stSecurity As String = "T_Security"
    Public Const stRanking_Security As String = "SelectSecurity"
    Public Const stSelectSecurityShow As String = "SelectSecurity"

    ' The tokens of the security panel's parameters (ApplyParameters) and of its checked items (ReturnCheckedItem).
    Public Const stSingle As String = "comGESFINEuiSELECTSecuritySingleModeSelectedSecurities"
    Public Const lsValueINList As String = "comGESFINEuiSELECTSecurityCheckedTheseSecurities"
    Public Const lsValueNOTINList As String = "comGESFINEuiSELECTSecurityUnCheckedTheseSecurities"
    Public Const stKeyCheckStatusNone As String = ""
    Public Const stStart As String = "|"
    Public Const stEnd As String = ";"
    Public Const stInferiorToHalfSelect As String = "/" & lsValueINList
    Public Const stSuperiorToHalfSelect As String = "/" & lsValueNOTINList
    Public Const stEverythingAll As String = "comGESFINEuiSELECTSecurityCheckedAllSecurities"
    Public Const stEverythingNone As String = "comGESFINEuiSELECTSecurityUnCheckedAllSecurities"


    ' Image keys (008 ImageList_generic) of the security panel's buttons and menu items.
    Public Const IMG_REFRESH As String = "icon_refresh.ico"
    Public Const IMG_ERASE As String = "icon_erase.ico"
    Public Const IMG_ADD As String = "icon_securitygroupadd.ico"
    Public Const IMG_SUBADD As String = "icon_securityadd.ico"
    Public Const IMG_LINK As String = "icon_securitymodify.ico"
    Public Const IMG_EDIT As String = "icon_securitymodifyboard.ico"
    Public Const IMG_DELETE As String = "icon_securitydelete.ico"
    Public Const IMG_EXPAND As String = "icon_expand.ico"
    Public Const IMG_COLLAPSE As String = "icon_collapse.ico"
    Public Const IMG_UNLOCK As String = "icon_unlocked.ico"
    Public Const IMG_LOCK As String = "icon_locked.ico"

    ' Text keys of the tooltips on the years of price history kept.
    Public Const stElevePreservationPriceFor1Year As String = "ElevePreservationPriceFor1Year"
    Public Const stCorrectPreservationPriceFor1Year As String = "CorrectPreservationPriceFor1Year"
    Public Const stVeryElevePreservationPriceFor1Year As String = "VeryElevePreservationPriceFor1Year"

    ''' <summary>The kind of a security.</summary>
    Public Enum SKind
        Equity = 0
        Fund
        Fund_Of_Funds
        Index
        Options
        sStrategy
    End Enum

    ''' <summary>The nature of a security.</summary>
    Public Enum SNature
        Security = 0
        Change
    End Enum

    ''' <summary>The kind of a security's split.</summary>
    Public Enum SSplitType
        Price = 0
        Split
        Reverse_Split
        Proceed
    End Enum

    ''' <summary>A split of a security (a row of its split table).</summary>
    Public Structure SecuritySplit
        ''' <summary>Name of the data set table the splits are loaded into.</summary>
        Public Const Name As String = "SecuritySplit"
        Public iIdSplit As Integer
        Public iIdSecurity As Integer
        Public oSplitType As SSplitType
        Public dDate As Date
        Public bRatioDivision As Boolean
        Public dcRatioValue As Decimal
    End Structure

    ''' <summary>An alert of a security (a row of its alert table).</summary>
    Public Structure SecurityAlert
        ''' <summary>Name of the data set table the alerts are loaded into.</summary>
        Public Const Name As String = "SecurityAlert"
        Public iIdAlert As Integer
        Public iIdSecurity As Integer
        Public oSignal As Object
        Public oTypeValue As Object
        Public dcValue As Decimal
        Public iPeriod As Integer
        Public dDateBegin As Date
        Public dDateEnd As Date
    End Structure

    ''' <summary>A split edited in the security dialog and how (UpdateKind) it is to be saved.</summary>
    Public Structure SecuritySplitUpd
        Public UpdateKind As UpdateType
        Public strSplit As SecuritySplit
    End Structure

    ''' <summary>An alert edited in the security dialog and how (UpdateKind) it is to be saved.</summary>
    Public Structure SecurityAlertUpd
        Public UpdateKind As UpdateType
        Public strAlert As SecurityAlert
    End Structure

    ''' <summary>The sharing state of a security list (the selected image key of its node is the state's name + "Select").</summary>
    Public Enum SecurityListStatus
        eSInit = 0
        eISharing_InProgress
        eFailled
        eIntegrityProblem
        eNotSharling
        eISharing_Success
    End Enum

    ''' <summary>
    ''' The name shown for a security list: its own name, or for the fixed lists (all, unsorted, portfolio) the
    ''' text of the kind.
    ''' </summary>
    Public Function Get_ListName(ByVal oSecurityList As SecurityList) As String
        If Not String.IsNullOrEmpty(oSecurityList.stList) Then Return oSecurityList.stList
        If oSecurityList.eSList Is Nothing Then Return String.Empty
        Return oRM.GetString("SList_" & CType(oSecurityList.eSList, SList).ToString)
    End Function

    ''' <summary>
    ''' The security list ticked in the security tree (its level-0 node's Tag), with stListKey set to that node's
    ''' key; an empty list (iIdList 0) and stListKey unchanged when none is ticked.
    ''' </summary>
    Public Function Get_SecurityListCheck(ByVal oTreeView As TreeView, ByRef stListKey As String) As SecurityList
        For Each oNode As TreeNode In oTreeView.Nodes
            If oNode.Checked AndAlso TypeOf oNode.Tag Is SecurityList Then
                stListKey = oNode.Name
                Return DirectCast(oNode.Tag, SecurityList)
            End If
        Next
        Return New SecurityList
    End Function

    ''' <summary>Ticks (bCheck) or unticks the nodes and all their sub-nodes; bColor gives the ticked ones oColor.</summary>
    Public Sub Treeview_CheckDown(ByVal bCheck As Boolean, ByVal oNodes As TreeNodeCollection, ByVal bColor As Boolean, ByVal oColor As Color, ByVal iLevel As Integer, ByRef bGlobalInProgress As Boolean)
        For Each oNode As TreeNode In oNodes
            oNode.Checked = bCheck
            If bColor AndAlso bCheck Then oNode.ForeColor = oColor
            Treeview_CheckDown(bCheck, oNode.Nodes, bColor, oColor, iLevel + 1, bGlobalInProgress)
        Next
    End Sub

    ''' <summary>Unticks every node of oNodes except oNodeKept; bColor gives oNodeKept oColor.</summary>
    Public Sub Treeview_NoCheckExceptOne(ByVal oNodes As TreeNodeCollection, ByVal oNodeKept As TreeNode, ByVal bColor As Boolean, ByVal oColor As Color, ByVal iLevel As Integer, ByRef bGlobalInProgress As Boolean)
        For Each oNode As TreeNode In oNodes
            If oNode IsNot oNodeKept AndAlso oNode.Checked Then oNode.Checked = False
        Next
        If bColor AndAlso oNodeKept IsNot Nothing Then oNodeKept.ForeColor = oColor
    End Sub

    ''' <summary>The first security ticked in the list iIdList of the security tree; an empty one (iIdSecurity 0) when none.</summary>
    Public Function Get_SecurityCheckUnique(ByVal oTreeView As TreeView, ByVal iIdList As Integer) As SecurityStock
        Dim oListNode As TreeNode = oTreeView.Nodes(iIdList.ToString)
        If oListNode IsNot Nothing Then
            For Each oNode As TreeNode In oListNode.Nodes
                If oNode.Checked AndAlso TypeOf oNode.Tag Is SecurityStock Then Return DirectCast(oNode.Tag, SecurityStock)
            Next
        End If
        Return New SecurityStock
    End Function

    ''' <summary>A change of the securities of a list (a security put in or taken out of the list), to be saved.</summary>
    Public Structure SecurityListUpd
        Public UpdateKind As UpdateType
        Public stIdList As String
        Public stIdSecurity As String
    End Structure

    ''' <summary>
    ''' The SQL that saves the changes (SecurityListUpd) of the securities of the lists in SecurityListItem: an insert
    ''' for UpdateType.Insert/Add, a delete for UpdateType.Delete; String.Empty when there is none. The ids are
    ''' written as integers (CInt), so no text of the user enters the command.
    ''' </summary>
    Public Function Get_SQLUpdateSecurityList(ByVal alSecurityListUpd As ArrayList) As String
        Dim stbSQL As New System.Text.StringBuilder
        For Each oUpd As SecurityListUpd In alSecurityListUpd
            Dim iIdList As Integer = CInt(oUpd.stIdList)
            Dim iIdSecurity As Integer = CInt(oUpd.stIdSecurity)
            Select Case oUpd.UpdateKind
                Case UpdateType.Insert, UpdateType.Add
                    stbSQL.AppendLine(String.Format(CultureInfo.InvariantCulture, "INSERT OR IGNORE INTO SecurityListItem (IdList, IdSecurity) VALUES ({0}, {1});", iIdList, iIdSecurity))
                Case UpdateType.Delete
                    stbSQL.AppendLine(String.Format(CultureInfo.InvariantCulture, "DELETE FROM SecurityListItem WHERE IdList = {0} AND IdSecurity = {1};", iIdList, iIdSecurity))
            End Select
        Next
        Return stbSQL.ToString
    End Function

    ''' <summary>Names of the data set tables that the security dialogs' combos are filled from.</summary>
    Public NotInheritable Class NameTable
        Public NotInheritable Class Local
            Public NotInheritable Class SecurityVersion
                Public Const sTB As String = "SecuritySplitType_Combo"
            End Class
            Public NotInheritable Class Quotation
                Public Const sTB As String = "RatioType_Combo"
            End Class
        End Class
    End Class

    ''' <summary>The kinds of a security's split (SSplitType: split, reverse split) in oComboBox, oSelected selected.</summary>
    Public Sub Get_SecuritySplitTypeCombo(ByVal oComboBox As ComboBox, ByVal stTable As String, ByVal oSelected As Object, ByRef bGlobalInProgress As Boolean)
        Dim oItems As New List(Of KeyValuePair(Of Object, String))
        For Each eType As SSplitType In {SSplitType.Split, SSplitType.Reverse_Split}
            oItems.Add(New KeyValuePair(Of Object, String)(CInt(eType), oRM.GetString("SSplitType_" & eType.ToString)))
        Next
        Dim iSelected As Integer = If(oSelected Is Nothing, CInt(SSplitType.Split), CInt(oSelected))
        If iSelected <> SSplitType.Split AndAlso iSelected <> SSplitType.Reverse_Split Then iSelected = SSplitType.Split
        Set_ComboItems(oComboBox, stTable, oItems, GetType(Integer), iSelected, bGlobalInProgress)
    End Sub

    ''' <summary>How a security's numbers are shown.</summary>
    Public Enum SDecimal
        [Double] = 0
        Percent
        Currency
    End Enum

    ''' <summary>The formats of a security's numbers (SDecimal) in oComboBox (bEmpty: a first empty item), eSelected selected.</summary>
    Public Sub Get_SecurityDecimalCombo(ByVal oComboBox As ComboBox, ByVal stTable As String, ByVal bEmpty As Boolean, ByVal eSelected As Object, ByRef bGlobalInProgress As Boolean)
        Dim oItems As New List(Of KeyValuePair(Of Object, String))
        If bEmpty Then oItems.Add(New KeyValuePair(Of Object, String)(-1, String.Empty))
        For Each eDecimal As SDecimal In [Enum].GetValues(GetType(SDecimal))
            oItems.Add(New KeyValuePair(Of Object, String)(CInt(eDecimal), oRM.GetString("SDecimal_" & eDecimal.ToString)))
        Next
        Set_ComboItems(oComboBox, stTable, oItems, GetType(Integer), If(eSelected Is Nothing, Nothing, CObj(CInt(eSelected))), bGlobalInProgress)
    End Sub

    ''' <summary>
    ''' Every sub-classification of the classifications (034's table) in oComboBox as "classification - sub-classification",
    ''' value its id (bWithNone: a first empty item, value 0), iSelected selected.
    ''' </summary>
    Public Sub Get_ClassAndSubClassFromTVCombo(ByVal oComboBox As ComboBox, ByVal stTable As String, ByVal bWithNone As Boolean, ByVal iSelected As Integer, ByRef bGlobalInProgress As Boolean)
        LoadTableBddInTableDts(stTable, "SELECT C.strcrypted AS ClassCrypted, S.idSubClassification AS Id, S.strcrypted AS SubClassCrypted FROM " & C_DtsClassification & " S INNER JOIN " & C_DtsClassification &
                               " C ON C.idClassification = S.iClassication AND C.idSubClassification = 0 WHERE S.idSubClassification <> 0 ORDER BY C.idClassification, S.idSubClassification", oConnection, oDataSetMain, Nothing)
        Dim oItems As New List(Of KeyValuePair(Of Object, String))
        If bWithNone Then oItems.Add(New KeyValuePair(Of Object, String)(0, String.Empty))
        For Each oRow As DataRow In oDataSetMain.Tables(stTable).Rows
            oItems.Add(New KeyValuePair(Of Object, String)(CInt(oRow("Id")), Get_ClassificationName(oRow("ClassCrypted").ToString) & " - " & Get_ClassificationName(oRow("SubClassCrypted").ToString)))
        Next
        Set_ComboItems(oComboBox, stTable, oItems, GetType(Integer), iSelected, bGlobalInProgress)
    End Sub

    ''' <summary>The key of the node and the id of "no list / no security" (the panel's undefined list, SList.Undefined).</summary>
    Public Const iUndefined As Integer = SList.Undefined
    ''' <summary>The key of the node of the live portfolio list (SList.Live).</summary>
    Public Const iLivePortfolio As Integer = SList.Live

    ''' <summary>The number of security transactions (TransactionSecurityOrigin, 026) of the security iIdSecurity.</summary>
    Public Function Ctrl_IfExistTSO(ByVal iIdSecurity As Integer) As Integer
        Return Get_Count038("SELECT COUNT(*) FROM TransactionSecurityOrigin WHERE IdSecurityStock = @id", iIdSecurity)
    End Function

    ''' <summary>The number of index lists (T_Security_List rows that F_S.Save writes active, for a master fund) that hold the security iIdSecurity (SecurityListItem).</summary>
    Public Function Ctrl_IfSecurityIsInIndice(ByVal iIdSecurity As Integer) As Integer
        Return Get_Count038("SELECT COUNT(*) FROM SecurityListItem i JOIN T_Security_List l ON l.Security_Id = i.IdList WHERE i.IdSecurity = @id AND l.Security_List_Active = 1", iIdSecurity)
    End Function

    ''' <summary>The id of the security list named stName (T_Security_List, as F_LS and F_S.Save add them); 0 when there is none.</summary>
    Public Function Get_SecurityIdListFromBdd(ByVal stName As String) As Integer
        Dim oParameters As New ParametersSQL
        oParameters.Add("@name", If(stName, String.Empty))
        Dim oId As Object = Nothing
        ExecuteSQLScalar("SELECT MAX(Security_Id) FROM T_Security_List WHERE Currency_Name = @name", oConnection, oId, False, oParameters)
        Return If(oId Is Nothing OrElse IsDBNull(oId), 0, CInt(oId))
    End Function

    Private Function Get_Count038(ByVal stSQL As String, ByVal iIdSecurity As Integer) As Integer
        Dim oParameters As New ParametersSQL
        oParameters.Add("@id", iIdSecurity, DbType.Int32)
        Dim oCount As Object = Nothing
        ExecuteSQLScalar(stSQL, oConnection, oCount, False, oParameters)
        Return If(oCount Is Nothing OrElse IsDBNull(oCount), 0, CInt(oCount))
    End Function

    ''' <summary>How the value of a security's alert is given (the index of the kind in the alert dialog's combo).</summary>
    Public Enum SAType
        Value = 0
        Percent
    End Enum

    ''' <summary>The signals of a security's alert (rise above, fall below) in oComboBox, oSelected selected.</summary>
    Public Sub Get_SignalTypeCombo(ByVal oComboBox As ComboBox, ByVal stTable As String, ByVal oSelected As Object, ByRef bGlobalInProgress As Boolean)
        Dim oItems As New List(Of KeyValuePair(Of Object, String))
        For Each eSignal As SASignal In {SASignal.Up, SASignal.Down}
            oItems.Add(New KeyValuePair(Of Object, String)(CInt(eSignal), oRM.GetString("SASignal_" & eSignal.ToString)))
        Next
        Set_ComboItems(oComboBox, stTable, oItems, GetType(Integer), If(oSelected Is Nothing, Nothing, CObj(CInt(oSelected))), bGlobalInProgress)
    End Sub

    ''' <summary>The kinds of a security alert's value (SAType: value, percentage) in oComboBox, oSelected selected.</summary>
    Public Sub Get_ValueTypeCombo(ByVal oComboBox As ComboBox, ByVal stTable As String, ByVal oSelected As Object, ByRef bGlobalInProgress As Boolean)
        Dim oItems As New List(Of KeyValuePair(Of Object, String))
        For Each eType As SAType In [Enum].GetValues(GetType(SAType))
            oItems.Add(New KeyValuePair(Of Object, String)(CInt(eType), oRM.GetString("SAType_" & eType.ToString)))
        Next
        Set_ComboItems(oComboBox, stTable, oItems, GetType(Integer), If(oSelected Is Nothing, Nothing, CObj(CInt(oSelected))), bGlobalInProgress)
    End Sub

    ''' <summary>One hit of a code look-up on the net (F_S.SplitsAndAlerts ImportDataNet, listed in F_Code): name, code and exchange.</summary>
    Public Structure SecurityCodeImportText
        Public stName As String
        Public stCode As String
        Public stExchange As String
    End Structure

End Module
