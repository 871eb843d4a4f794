Imports GesFineBdd
Imports GesFineBdd.BddMod
Imports GesFineClass

''' <summary>
''' The names and texts of the classification plug-in, and the actions of its panel on the classification tree:
''' the dialog F_Class, adding the rows and nodes it asks for, deleting, merging.
''' </summary>
Public Module ClassificationModule

#Region "Names"
    ''' <summary>The plug-in's DLL and the class that F_ClassS's open and load messages go to.</summary>
    Public Const SC_SELECTCLASSLABRARY As String = "SelectClassification.dll"
    Public Const SC_CLASSNAME As String = "SelectClassification.F_ClassS"
    ''' <summary>The data set table of F_ClassS's combo.</summary>
    Public Const SC_WORKCODETABLESELECTED As String = "SubClassificationSelected"
    ''' <summary>The title of F_ClassS's error messages.</summary>
    Public Const SC_MESSAGEBOXTITLE As String = "SelectClassification"
    ''' <summary>Put before F_ClassS's button texts, leaving room for their image.</summary>
    Public Const HML_CancelPicture As String = "   "

    ''' <summary>The texts of the panel (GetString(enumSpecialCodeBlock.X) is the text "X").</summary>
    Public Enum enumSpecialCodeBlock
        SelClassificationCode
        SelClassificationColorText
        SelClassificationNoCheckText
        SelClassificationAllCheckText
        Class_CoreNode
        L_Class_Text
        Btn_Class_Expand_Text
        Btn_Class_Collapse_Text
        Btn_Class_AllCheck_Text
        Btn_Class_NoCheck_Text
        Btn_Class_Add_Text
        Btn_Class_SubAdd_Text
        Btn_Class_Modify_Text
        Btn_Class_Merge_Text
        Btn_Class_Delete_Text
        SubTree_expand_text
        Find_text
        Icon_14_Name
        Icon_36_Name
        Icon_40_Name
        Icon_46_Name
        Icon_49_Name
        Icon_52_Name
        Icon_56_Name
        Icon_62_Name
        Icon_72_Name
        Icon_75_Name
    End Enum

    ''' <summary>The views that the panel reads.</summary>
    Public Enum enumSQLTable
        TBL_CLASS_NAME
        TBL_SUBCLASS_NAME
    End Enum

    ''' <summary>The add-on that the panel tells of each tick (not part of this program).</summary>
    Public Enum enumPluginCode
        nameClass
    End Enum

    Public Enum enumSubName
        Subtree_expand
    End Enum

    ''' <summary>The text of the key named like the enumeration member (the name itself when there is no text).</summary>
    Public Function GetString(ByVal eKey As [Enum]) As String
        Dim stText As String = oRM.GetString(eKey.ToString)
        If stText Is Nothing Then Return eKey.ToString
        Return stText
    End Function
#End Region

#Region "Panel actions"
    Private Sub Open_ClassificationForm(ByVal oTreeView As TreeView, ByVal eType As ClassificationType)
        Dim oF_Class As New F_Class
        oF_Class.eClassificationType = eType
        oF_Class.oHandleParent = If(oTreeView.TopLevelControl Is Nothing, IntPtr.Zero, oTreeView.TopLevelControl.Handle)
        Select Case eType
            Case ClassificationType.Classification, ClassificationType.SubClassificationType
                oF_Class.Add(CType(oTreeView.FindForm(), F_ClassM), oTreeView)
            Case Else
                oF_Class.Modify(CType(oTreeView.FindForm(), F_ClassM), oTreeView)
        End Select
    End Sub

    Public Sub TVClassificationAdd(ByVal oTreeView As TreeView)
        Open_ClassificationForm(oTreeView, ClassificationType.Classification)
    End Sub

    Public Sub TVClassificationSubAdd(ByVal oTreeView As TreeView)
        Open_ClassificationForm(oTreeView, ClassificationType.SubClassificationType)
    End Sub

    ''' <summary>Renames the selected classification, or the selected sub-classification.</summary>
    Public Sub TVClassificationModify(ByVal oTreeView As TreeView)
        If oTreeView.SelectedNode Is Nothing Then Exit Sub
        If oTreeView.SelectedNode.Level = 0 Then
            Open_ClassificationForm(oTreeView, ClassificationType.SubClassification)
        Else
            Open_ClassificationForm(oTreeView, ClassificationType.Classificationtype)
        End If
    End Sub

    ''' <summary>A selected node keeps its own image.</summary>
    Public Sub TVClassificationAfterSelect(ByVal e As TreeViewEventArgs)
        If e.Node IsNot Nothing Then e.Node.SelectedImageKey = e.Node.ImageKey
    End Sub

    ''' <summary>The core node of a classification (iSubClassification below 0) cannot be deleted nor merged.</summary>
    Private Function Ctrl_NotCoreNode(ByVal oClass As Classification) As Boolean
        If oClass.iSubClassification >= 0 Then Return True
        oMsg.ShowDialog(String.Format(oRM.GetString("msg_UnableToMove"), oRM.GetString("msg_ClassificationPeople")) & Environment.NewLine & Environment.NewLine & oRM.GetString("msg_RootNotMoved"),
                        oRM.GetString("msgboxtitle_StaticError"), MessageBoxButtons.OK, MessageBoxIcon.Error)
        Return False
    End Function

    ''' <summary>Deletes the selected classification (with its sub-classifications) or sub-classification, once the user agrees.</summary>
    Public Sub TVClassificationDelete(ByVal oTreeView As TreeView, ByRef bGlobalInProgress As Boolean)
        Dim oNode As TreeNode = oTreeView.SelectedNode
        If oNode Is Nothing Then Exit Sub
        Dim oClass As Classification = CType(oNode.Tag, Classification)
        If Not Ctrl_NotCoreNode(oClass) Then Exit Sub
        If oMsg.ShowDialog(String.Format(oRM.GetString(If(oNode.Level = 0, "msg_DeleteClassification", "msg_DeleteClassificationType")), oNode.Text.ToUpper),
                           GetString(enumSpecialCodeBlock.SelClassificationCode), MessageBoxButtons.YesNo, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button2) <> DialogResult.Yes Then
            Exit Sub
        End If
        Dim oParameters As New ParametersSQL
        Dim stSQL As String
        If oNode.Level = 0 Then
            oParameters.Add("@Id", oClass.iClassification, DbType.Int32)
            stSQL = "DELETE FROM " & C_DtsClassification & " WHERE iClassication = @Id AND idSubClassification <> 0; DELETE FROM " & C_DtsClassification & " WHERE idClassification = @Id AND idSubClassification = 0;"
        Else
            oParameters.Add("@Id", oClass.iSubClassification, DbType.Int32)
            stSQL = "DELETE FROM " & C_DtsClassification & " WHERE idSubClassification = @Id;"
        End If
        If ExecuteSQLNonQuery(stSQL, oConnection, True, True, True, oParameters) Then
            Dim oParent As TreeNode = oNode.Parent
            bGlobalInProgress = True
            oNode.Remove()
            bGlobalInProgress = False
            If oParent IsNot Nothing Then oTreeView.SelectedNode = oParent
            Update_PluginData(RefreshType.NoRefresh, String.Empty)
        End If
    End Sub

    ''' <summary>Merges the selected sub-classification into another one of its classification that the user picks (F_ClassS): the selected one is deleted.</summary>
    Public Sub TVClassificationMerge(ByVal oTreeView As TreeView, ByRef bGlobalInProgress As Boolean)
        Dim oNode As TreeNode = oTreeView.SelectedNode
        If oNode Is Nothing OrElse oNode.Level = 0 Then Exit Sub
        Dim oClass As Classification = CType(oNode.Tag, Classification)
        If Not Ctrl_NotCoreNode(oClass) Then Exit Sub
        Dim iIdTarget As Integer = 0
        Dim oF_ClassS As New F_ClassS
        oF_ClassS.oHandleParent = If(oTreeView.TopLevelControl Is Nothing, IntPtr.Zero, oTreeView.TopLevelControl.Handle)
        oF_ClassS.Open(oClass, iIdTarget)
        If iIdTarget <= 0 OrElse iIdTarget = oClass.iSubClassification Then Exit Sub
        Dim oParameters As New ParametersSQL
        oParameters.Add("@Id", oClass.iSubClassification, DbType.Int32)
        If ExecuteSQLNonQuery("DELETE FROM " & C_DtsClassification & " WHERE idSubClassification = @Id;", oConnection, True, True, True, oParameters) Then
            Dim oParent As TreeNode = oNode.Parent
            bGlobalInProgress = True
            oNode.Remove()
            bGlobalInProgress = False
            oTreeView.SelectedNode = If(oParent.Nodes(iIdTarget.ToString), oParent)
            Update_PluginData(RefreshType.NoRefresh, String.Empty)
        End If
    End Sub
#End Region

#Region "Rows and nodes"
    Private Function New_ClassificationEncrypt() As EncryptData
        Return New EncryptData(Get_StringId(0, Integer.MaxValue), Get_StringId(0, Integer.MaxValue))
    End Function

    ''' <summary>
    ''' Adds a classification named stName: its row, and in oTreeView its node (bold, as the panel's load draws it)
    ''' with its core node, ticked. Returns its id (0 when it could not be saved); its crypted name in stNameCrypted.
    ''' </summary>
    Public Function Add_Classification(ByVal oTreeView As TreeView, ByVal stName As String, ByRef bGlobalInProgress As Boolean, ByRef stNameCrypted As String) As Integer
        stNameCrypted = New_ClassificationEncrypt().EncryptData(stName)
        Dim oParameters As New ParametersSQL
        oParameters.Add("@Name", stNameCrypted)
        If Not ExecuteSQLNonQuery("INSERT INTO " & C_DtsClassification & " (idClassification, idSubClassification, iClassication, strcrypted) VALUES (0, 0, 0, @Name); " &
                                  "UPDATE " & C_DtsClassification & " SET idClassification = iid WHERE iid = last_insert_rowid();",
                                  oConnection, True, True, True, oParameters) Then
            Return 0
        End If
        Dim iId As Integer = Get_IdMaxTableNoInDataset("idClassification", Nothing, Nothing, C_DtsClassification)

        Dim oClass As Classification
        oClass.iClassification = iId
        oClass.iSubClassification = 0
        oClass.stNameCrypted = stNameCrypted
        oClass.stNameDecrypted = stName
        Dim oNode As TreeNode = oTreeView.Nodes.Add(iId.ToString, stName, GetString(enumSpecialCodeBlock.Icon_40_Name))
        oNode.NodeFont = New Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))
        oNode.Tag = oClass

        oClass.stNameCrypted = String.Empty
        oClass.stNameDecrypted = GetString(enumSpecialCodeBlock.Class_CoreNode)
        oClass.iSubClassification = -iId
        Dim oCore As TreeNode = oNode.Nodes.Add(oClass.iSubClassification.ToString, oClass.stNameDecrypted, GetString(enumSpecialCodeBlock.Icon_49_Name))
        oCore.Tag = oClass
        bGlobalInProgress = True
        oCore.Checked = True
        oNode.Checked = True
        bGlobalInProgress = False
        oNode.Expand()
        oTreeView.SelectedNode = oNode
        Return iId
    End Function

    ''' <summary>
    ''' Adds a sub-classification named stName to the classification iClassification: its row and its node, ticked.
    ''' Returns its id (0 when it could not be saved); its crypted name in stNameCrypted.
    ''' </summary>
    Public Function Add_SubClassification(ByVal oTreeView As TreeView, ByVal stName As String, ByVal iClassification As Integer, ByRef bGlobalInProgress As Boolean, ByRef stNameCrypted As String) As Integer
        stNameCrypted = New_ClassificationEncrypt().EncryptData(stName)
        Dim oParameters As New ParametersSQL
        oParameters.Add("@Name", stNameCrypted)
        oParameters.Add("@Classification", iClassification, DbType.Int32)
        If Not ExecuteSQLNonQuery("INSERT INTO " & C_DtsClassification & " (idClassification, idSubClassification, iClassication, strcrypted) VALUES (0, 0, @Classification, @Name); " &
                                  "UPDATE " & C_DtsClassification & " SET idSubClassification = iid WHERE iid = last_insert_rowid();",
                                  oConnection, True, True, True, oParameters) Then
            Return 0
        End If
        Dim iId As Integer = Get_IdMaxTableNoInDataset("idSubClassification", Nothing, Nothing, C_DtsClassification)

        Dim oNodeClass As TreeNode = oTreeView.Nodes(iClassification.ToString)
        If oNodeClass IsNot Nothing Then
            Dim oClass As Classification
            oClass.iClassification = iClassification
            oClass.iSubClassification = iId
            oClass.stNameCrypted = stNameCrypted
            oClass.stNameDecrypted = stName
            Dim oNode As TreeNode = oNodeClass.Nodes.Add(iId.ToString, stName, GetString(enumSpecialCodeBlock.Icon_49_Name))
            oNode.Tag = oClass
            bGlobalInProgress = True
            oNode.Checked = True
            bGlobalInProgress = False
            oNodeClass.Expand()
            oTreeView.SelectedNode = oNode
        End If
        Return iId
    End Function

    ''' <summary>Puts the node of the renamed classification oClass back at its place among the classifications (in id order, as the panel loads them).</summary>
    Public Sub TVClassificationMoveNodeClass(ByVal oTreeView As TreeView, ByVal oClass As Classification)
        Move_ClassificationNode(oTreeView, oTreeView.Nodes(oClass.iClassification.ToString), oTreeView.Nodes, 0)
    End Sub

    ''' <summary>Puts the node of the renamed sub-classification oClass back at its place in its classification (after the core node, in id order).</summary>
    Public Sub TVClassificationMoveNodeSubClass(ByVal oTreeView As TreeView, ByVal oClass As Classification)
        Dim oNodeClass As TreeNode = oTreeView.Nodes(oClass.iClassification.ToString)
        If oNodeClass Is Nothing Then Exit Sub
        Move_ClassificationNode(oTreeView, oNodeClass.Nodes(oClass.iSubClassification.ToString), oNodeClass.Nodes, 1)
    End Sub

    Private Sub Move_ClassificationNode(ByVal oTreeView As TreeView, ByVal oNode As TreeNode, ByVal oNodes As TreeNodeCollection, ByVal iFirst As Integer)
        If oNode Is Nothing Then Exit Sub
        Dim iId As Integer = CInt(oNode.Name)
        Dim iIndex As Integer = iFirst
        For Each oOther As TreeNode In oNodes
            If oOther Is oNode OrElse oOther.Index < iFirst Then Continue For
            If CInt(oOther.Name) < iId Then iIndex += 1
        Next
        If oNode.Index <> iIndex Then
            Dim bSelected As Boolean = oTreeView.SelectedNode Is oNode
            oNode.Remove()
            oNodes.Insert(iIndex, oNode)
            If bSelected Then oTreeView.SelectedNode = oNode
        End If
    End Sub
#End Region

End Module
