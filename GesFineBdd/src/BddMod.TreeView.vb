' The check-box trees of the select plug-ins (categories, classifications, holders, accounts, loans, markers,
' third parties...): ticking, the colours that show a partly ticked node, moving a node, reading the ticked
' node, and the delayed refresh after a tick.
Partial Public Module BddMod

    ''' <summary>
    ''' Ticks (bCheck) or unticks every node of oTreeView down to the level iLevel; when bColor they get the colour
    ''' oColor. bGlobalInProgress is raised meanwhile so that the tree's AfterCheck handler returns at once.
    ''' </summary>
    Public Sub Treeview_CheckUnCheck(ByVal bCheck As Boolean, ByVal oTreeView As TreeView, ByVal bColor As Boolean, ByVal oColor As Color, ByRef bGlobalInProgress As Boolean, ByVal iLevel As Integer)
        bGlobalInProgress = True
        Try
            Treeview_CheckUnCheckNodes(bCheck, oTreeView.Nodes, bColor, oColor, iLevel)
        Finally
            bGlobalInProgress = False
        End Try
    End Sub

    Private Sub Treeview_CheckUnCheckNodes(ByVal bCheck As Boolean, ByVal oNodes As TreeNodeCollection, ByVal bColor As Boolean, ByVal oColor As Color, ByVal iLevel As Integer)
        For Each oNode As TreeNode In oNodes
            If oNode.Level > iLevel Then Exit For
            If oNode.Checked <> bCheck Then oNode.Checked = bCheck
            If bColor Then oNode.ForeColor = oColor
            Treeview_CheckUnCheckNodes(bCheck, oNode.Nodes, bColor, oColor, iLevel)
        Next
    End Sub

    ''' <summary>
    ''' Ticks oNode alone among the nodes of the level iLevel (a single choice): the others are unticked and drawn in
    ''' ColorText, oNode (when bColor) in oColor.
    ''' </summary>
    Public Sub Treeview_NoCheckAllExceptOne(ByVal oTreeView As TreeView, ByVal oNode As TreeNode, ByVal bColor As Boolean, ByVal oColor As Color, ByRef bGlobalInProgress As Boolean, ByVal iLevel As Integer)
        bGlobalInProgress = True
        Try
            For Each oOther As TreeNode In Get_TreeviewNodesOfLevel(oTreeView.Nodes, iLevel)
                If oOther Is oNode Then Continue For
                If oOther.Checked Then oOther.Checked = False
                oOther.ForeColor = GesFineColor.ColorText
            Next
            If oNode IsNot Nothing Then
                If Not oNode.Checked Then oNode.Checked = True
                If bColor Then oNode.ForeColor = oColor
            End If
        Finally
            bGlobalInProgress = False
        End Try
    End Sub

    ''' <summary>
    ''' True when every node of the level iLevel under oNodes is ticked (bCheck True) or every one is unticked
    ''' (bCheck False): the select plug-in then filters nothing out (or everything).
    ''' </summary>
    Public Function Treeview_CtrlAllCheckUnCheck(ByVal bCheck As Boolean, ByVal oNodes As TreeNodeCollection, ByVal iLevel As Integer) As Boolean
        If oNodes Is Nothing Then Return True
        For Each oNode As TreeNode In Get_TreeviewNodesOfLevel(oNodes, iLevel)
            If oNode.Checked <> bCheck Then Return False
        Next
        Return True
    End Function

    ''' <summary>The nodes of the level iLevel under oNodes (those of the collection itself when it is deeper).</summary>
    Private Function Get_TreeviewNodesOfLevel(ByVal oNodes As TreeNodeCollection, ByVal iLevel As Integer) As List(Of TreeNode)
        Dim oList As New List(Of TreeNode)
        For Each oNode As TreeNode In oNodes
            If oNode.Level >= iLevel Then
                oList.Add(oNode)
            Else
                oList.AddRange(Get_TreeviewNodesOfLevel(oNode.Nodes, iLevel))
            End If
        Next
        Return oList
    End Function

    ''' <summary>
    ''' After oNode was ticked or unticked: its colour (oColorChecked when ticked, oColorUnChecked when not) and, when
    ''' bCheckDown, the same tick and colour for all the nodes under it.
    ''' </summary>
    Public Sub Treeview_ColorCurrentNodeCheckDown(ByVal oTreeView As TreeView, ByVal oNode As TreeNode, ByVal bCheckDown As Boolean, ByVal oColorChecked As Color, ByVal oColorUnChecked As Color, ByRef bGlobalInProgress As Boolean)
        If oNode Is Nothing Then Exit Sub
        bGlobalInProgress = True
        Try
            oNode.ForeColor = If(oNode.Checked, oColorChecked, oColorUnChecked)
            If bCheckDown Then Treeview_CheckDown(oNode.Nodes, oNode.Checked, If(oNode.Checked, oColorChecked, oColorUnChecked))
        Finally
            bGlobalInProgress = False
        End Try
    End Sub

    Private Sub Treeview_CheckDown(ByVal oNodes As TreeNodeCollection, ByVal bCheck As Boolean, ByVal oColor As Color)
        For Each oNode As TreeNode In oNodes
            If oNode.Checked <> bCheck Then oNode.Checked = bCheck
            oNode.ForeColor = oColor
            Treeview_CheckDown(oNode.Nodes, bCheck, oColor)
        Next
    End Sub

    ''' <summary>
    ''' The state of oNode from its children: all ticked -> ticked in oColor; none -> unticked in oColor; some (or a
    ''' child partly ticked) -> ticked in oColorSelect.
    ''' </summary>
    Public Sub Treeview_NodeCheckColorCurrent(ByVal oTreeView As TreeView, ByVal oNode As TreeNode, ByVal oColorSelect As Color, ByVal oColor As Color, ByRef bGlobalInProgress As Boolean)
        If oNode Is Nothing OrElse oNode.Nodes.Count = 0 Then Exit Sub
        bGlobalInProgress = True
        Try
            Set_TreeviewNodeState(oNode, oColorSelect, oColor)
        Finally
            bGlobalInProgress = False
        End Try
    End Sub

    Private Sub Set_TreeviewNodeState(ByVal oNode As TreeNode, ByVal oColorSelect As Color, ByVal oColor As Color)
        Dim iChecked As Integer = 0
        Dim bPartial As Boolean = False
        For Each oChild As TreeNode In oNode.Nodes
            If oChild.Checked Then iChecked += 1
            If oChild.Nodes.Count > 0 AndAlso oChild.ForeColor = oColorSelect Then bPartial = True
        Next
        If Not bPartial AndAlso iChecked = oNode.Nodes.Count Then
            If Not oNode.Checked Then oNode.Checked = True
            oNode.ForeColor = oColor
        ElseIf Not bPartial AndAlso iChecked = 0 Then
            If oNode.Checked Then oNode.Checked = False
            oNode.ForeColor = oColor
        Else
            If Not oNode.Checked Then oNode.Checked = True
            oNode.ForeColor = oColorSelect
        End If
    End Sub

    ''' <summary>
    ''' The state (see Treeview_NodeCheckColorCurrent) of oNodeFirst and of the nodes after it at its level, each from
    ''' its own children (deepest first), then of their parent.
    ''' </summary>
    Public Sub Treeview_ColorCheckAllNodeslevel01(ByVal oTreeView As TreeView, ByVal oNodeFirst As TreeNode, ByVal oColorSelect As Color, ByVal oColor As Color, ByRef bGlobalInProgress As Boolean)
        If oNodeFirst Is Nothing Then Exit Sub
        bGlobalInProgress = True
        Try
            Dim oNode As TreeNode = oNodeFirst
            While oNode IsNot Nothing
                Set_TreeviewStateDeep(oNode, oColorSelect, oColor)
                oNode = oNode.NextNode
            End While
            If oNodeFirst.Parent IsNot Nothing Then Set_TreeviewNodeState(oNodeFirst.Parent, oColorSelect, oColor)
        Finally
            bGlobalInProgress = False
        End Try
    End Sub

    Private Sub Set_TreeviewStateDeep(ByVal oNode As TreeNode, ByVal oColorSelect As Color, ByVal oColor As Color)
        If oNode.Nodes.Count = 0 Then Exit Sub
        For Each oChild As TreeNode In oNode.Nodes
            Set_TreeviewStateDeep(oChild, oColorSelect, oColor)
        Next
        Set_TreeviewNodeState(oNode, oColorSelect, oColor)
    End Sub

    ''' <summary>The Tag of the first ticked node of oTreeView (a single-choice tree: the chosen item); Nothing when none is ticked.</summary>
    Public Function Get_TagCheckedFromTreeview(ByVal oTreeView As TreeView) As Object
        For Each oNode As TreeNode In oTreeView.Nodes
            Dim oTag As Object = Get_TagCheckedFromNodes(oNode)
            If oTag IsNot Nothing Then Return oTag
        Next
        Return Nothing
    End Function

    Private Function Get_TagCheckedFromNodes(ByVal oNode As TreeNode) As Object
        If oNode.Checked Then Return oNode.Tag
        For Each oChild As TreeNode In oNode.Nodes
            Dim oTag As Object = Get_TagCheckedFromNodes(oChild)
            If oTag IsNot Nothing Then Return oTag
        Next
        Return Nothing
    End Function

    ''' <summary>Moves oNode to the place iIndex among the children of oParent (the roots when Nothing); it stays selected.</summary>
    Public Sub TreeviewMoveNode(ByVal oTreeView As TreeView, ByVal oNode As TreeNode, ByVal oParent As TreeNode, ByVal iIndex As Integer)
        If oNode Is Nothing Then Exit Sub
        Dim oNodes As TreeNodeCollection = If(oParent Is Nothing, oTreeView.Nodes, oParent.Nodes)
        iIndex = Math.Max(0, Math.Min(iIndex, oNodes.Count - 1))
        If oNode.Index = iIndex AndAlso (oNode.Parent Is oParent) Then Exit Sub
        oTreeView.BeginUpdate()
        oNode.Remove()
        oNodes.Insert(iIndex, oNode)
        oTreeView.EndUpdate()
        oTreeView.SelectedNode = oNode
    End Sub

    ''' <summary>The delayed refresh after a tick in a select plug-in.</summary>
    Private WithEvents oTimerTempo As Timer
    ''' <summary>How long after the last tick the plug-ins are refreshed (ms).</summary>
    Public iTempoDelay As Integer = 600

    ''' <summary>
    ''' Starts (again) the delayed refresh after a tick: once no tick came for iTempoDelay ms the plug-ins load their
    ''' data again (Update_PluginData), so several quick ticks give one refresh. eInCheck is the state of the tree
    ''' that ticked.
    ''' </summary>
    Public Sub SelectStartTempoThread(ByVal eInCheck As CheckStatus)
        If oTimerTempo Is Nothing Then oTimerTempo = New Timer
        oTimerTempo.Stop()
        oTimerTempo.Interval = iTempoDelay
        oTimerTempo.Start()
    End Sub

    Private Sub oTimerTempo_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles oTimerTempo.Tick
        oTimerTempo.Stop()
        Update_PluginData(RefreshType.All, String.Empty)
    End Sub

End Module
