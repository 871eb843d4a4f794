' Exposes a classification tree, hosted by the form held in oF_ClassM, to a plugin host through
' the IPlugin interface. Almost every member first checks that oF_ClassM exists, has a window
' handle and is not being disposed, and otherwise does nothing or returns Nothing. Reloads, label
' updates and the all-check reset are run through oF_ClassM.Invoke with delegates that form
' exposes, so they execute on the thread that owns its handle. ApplyParameters sets the check
' state of second-level tree nodes from a parameter string. ReturnCheckedItem reads those check
' states back as Classification objects plus a compact text summary. OpenForm1 and OpenForm2 open
' the F_Class and F_ClassS dialogs.
Imports PluginUIInterface
Imports GesFineClass
Imports GesFineBdd

Partial Public Class PluginClass
    Inherits System.Windows.Forms.Form
    Implements IPlugin


    Public Sub New()
        'Cet appel est requis par le windows Form Designer.
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' The host receives this same instance as the form to display.
    ''' </summary>
    Public Function ReturnPlugin() As System.Windows.Forms.Form Implements PluginUIInterface.IPlugin.ReturnPlugin
        Return Me
    End Function

    ''' <summary>
    ''' The refresh type is ignored. The guard is needed because Invoke throws on a form that has no
    ''' handle or is being disposed.
    ''' </summary>
    Public Sub LoadDataAll(ByVal oRefreshType As Integer) Implements PluginUIInterface.IPlugin.LoadDataAll
        If Not oF_ClassM Is Nothing AndAlso oF_ClassM.IsHandleCreated AndAlso Not oF_ClassM.Disposing AndAlso Not oF_ClassM.IsDisposed Then
            oF_ClassM.Invoke(oF_ClassM.LoadSelectClassificationDelegate)
        End If
    End Sub
    ''' <summary>
    ''' Performs the same classification reload as LoadDataAll, whatever the refresh type.
    ''' </summary>
    Public Sub LoadData1(ByVal oRefreshType As Integer) Implements PluginUIInterface.IPlugin.LoadData1
        If Not oF_ClassM Is Nothing AndAlso oF_ClassM.IsHandleCreated AndAlso Not oF_ClassM.Disposing AndAlso Not oF_ClassM.IsDisposed Then
            oF_ClassM.Invoke(oF_ClassM.LoadSelectClassificationDelegate)
        End If
    End Sub
    ''' <summary>
    ''' Performs the same reload again, so every numbered refresh request behaves identically.
    ''' </summary>
    Public Sub LoadData2(ByVal oRefreshType As Integer) Implements PluginUIInterface.IPlugin.LoadData2
        If Not oF_ClassM Is Nothing AndAlso oF_ClassM.IsHandleCreated AndAlso Not oF_ClassM.Disposing AndAlso Not oF_ClassM.IsDisposed Then
            oF_ClassM.Invoke(oF_ClassM.LoadSelectClassificationDelegate)
        End If
    End Sub
    ''' <summary>
    ''' This refresh request deliberately leaves the tree unchanged.
    ''' </summary>
    Public Sub LoadDataNo(ByVal oRefreshType As Integer) Implements PluginUIInterface.IPlugin.LoadDataNo
    End Sub
    ''' <summary>
    ''' Translation runs before presentation. Each delegate receives the form itself as its
    ''' argument.
    ''' </summary>
    Public Sub ReloadUserInterface() Implements PluginUIInterface.IPlugin.ReloadUserInterface
        If Not oF_ClassM Is Nothing AndAlso oF_ClassM.IsHandleCreated AndAlso Not oF_ClassM.Disposing AndAlso Not oF_ClassM.IsDisposed Then
            oF_ClassM.Invoke(oF_ClassM.Translate_F_ClassMDelegate, oF_ClassM)
            oF_ClassM.Invoke(oF_ClassM.Presentation_F_ClassMDelegate, oF_ClassM)
        End If
    End Sub
    Public Sub ReloadDateToday() Implements PluginUIInterface.IPlugin.ReloadDateToday
    End Sub
    ''' <summary>
    ''' Resetting means running the form's all-check delegate.
    ''' </summary>
    Public Sub ResetData() Implements PluginUIInterface.IPlugin.ResetData
        If Not oF_ClassM Is Nothing AndAlso oF_ClassM.IsHandleCreated AndAlso Not oF_ClassM.Disposing AndAlso Not oF_ClassM.IsDisposed Then
            oF_ClassM.Invoke(oF_ClassM.SelectClassificationAllCheckDelegate)
        End If
    End Sub
    ''' <summary>
    ''' Only the text after the first "/" is used, and it is split on "|". For example, "x/a|b"
    ''' gives the fields "a" and "b". Field 0 is tested against each subnode's iSubClassification.
    ''' Field 1 decides whether matching or non-matching nodes end up checked. A string that is
    ''' empty or lacks either separator changes nothing.
    ''' </summary>
    Public Sub ApplyParameters(ByVal stParameters As String) Implements PluginUIInterface.IPlugin.ApplyParameters
        Try
            If Not oF_ClassM Is Nothing AndAlso oF_ClassM.IsHandleCreated AndAlso Not oF_ClassM.Disposing AndAlso Not oF_ClassM.IsDisposed Then
                If Not stParameters = Nothing AndAlso Not stParameters = String.Empty Then
                    Dim oSplitString1 As String()
                    Dim oSplitString2 As String()
                    Dim p_tvMain As TreeNode
                    Dim oSubnode As TreeNode
                    Dim oClassificationParameter As BddMod.Classification
                    Dim bApply As Boolean

                    ' Text before the first "/" and any text after a second "/" are ignored.
                    oSplitString1 = stParameters.Split("/"c)
                    If oSplitString1.Length > 1 Then
                        oSplitString2 = oSplitString1(1).Split("|"c)
                        If oSplitString2.Length > 1 Then
                            oClassificationParameter = Nothing

                            ' The shared flag stays True while check states are changed in bulk.
                            ' It is cleared afterwards and also in the Catch block.
                            ClassificationVariable.bGlobalInProgress = True
                            ' Only root nodes' direct children are visited. Root nodes and any
                            ' deeper levels keep their check state.
                            For Each p_tvMain In oF_ClassM.GetClassTree().Nodes
                                For Each oSubnode In p_tvMain.Nodes
                                    ' Each subnode's Tag must hold a BddMod.Classification.
                                    ' Otherwise CType throws, and the Catch block reports the
                                    ' error.
                                    oClassificationParameter = CType(oSubnode.Tag, BddMod.Classification)

                                    ' bApply is the result of Ctrl_IfListsJoined on the subnode's
                                    ' id as text, field 0, and an empty string.
                                    bApply = BddMod.Ctrl_IfListsJoined(oClassificationParameter.iSubClassification.ToString, oSplitString2(0), String.Empty)
                                    ' If field 1 equals the first StringTable entry, nodes with
                                    ' bApply True are checked. If it equals the second entry,
                                    ' nodes with bApply False are checked. Every other node is
                                    ' unchecked, so a field 1 matching neither entry unchecks
                                    ' every subnode.
                                    If (bApply AndAlso oSplitString2(1) = StringTable.ao(-493309508)) OrElse (Not bApply AndAlso oSplitString2(1) = StringTable.ao(-493309563)) Then
                                        ' Checked is written only when the state actually differs.
                                        If Not oSubnode.Checked Then
                                            oSubnode.Checked = True
                                        End If
                                    Else
                                        If oSubnode.Checked Then
                                            oSubnode.Checked = False
                                        End If
                                    End If
                                Next
                            Next

                            ' The flag is cleared first, so the colouring call below receives
                            ' False.
                            ClassificationVariable.bGlobalInProgress = False
                            ' Colouring starts from the first root node. The count test avoids
                            ' Item(0) throwing on an empty tree.
                            If oF_ClassM.GetClassTree().Nodes.Count > 0 Then
                                BddMod.Treeview_ColorCheckAllNodeslevel01(oF_ClassM.GetClassTree(), oF_ClassM.GetClassTree().Nodes.Item(0), GesFineColor.ColorTextSelect, GesFineColor.ColorText, ClassificationVariable.bGlobalInProgress)
                            End If
                            oF_ClassM.Invoke(oF_ClassM.SelectClassificationUpdateLabelDelegate)

                            ' After the checks are applied, the plugin tables are updated in
                            ' single mode.
                            BddMod.Update_PluginTables(StringTable.ao(-493309553), True, BddMod.MultiOrSingleMode.MultiOrSingleMode_Single)
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            ' Clearing the flag here stops a failure partway through the loop from leaving it
            ' True. The message and stack trace are shown with the same caption entry used
            ' elsewhere.
            ClassificationVariable.bGlobalInProgress = False
            BddMod.oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, StringTable.ao(-493309468), MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub
    ''' <summary>
    ''' No selected parameters are exported, so the result is always empty.
    ''' </summary>
    Public Function ReturnParametersSelected() As System.String Implements PluginUIInterface.IPlugin.ReturnParametersSelected
        ReturnParametersSelected = String.Empty
    End Function
    ''' <summary>
    ''' Saved parameters are not kept per sub-plugin, so this is always empty.
    ''' </summary>
    Public Function ReturnParametersSaved(ByVal iIndexOfSubPlugin As Integer) As System.String Implements PluginUIInterface.IPlugin.ReturnParametersSaved
        ReturnParametersSaved = String.Empty
    End Function
    ''' <summary>
    ''' Saved parameters passed in are discarded.
    ''' </summary>
    Public Sub DefineParametersSaved(ByVal iIndexOfSubPlugin As Integer, ByVal stParameters As System.String) Implements PluginUIInterface.IPlugin.DefineParametersSaved
    End Sub
    ''' <summary>
    ''' Returns the Classification stored in the selected node's Tag. It returns Nothing when the
    ''' form is unavailable or no node is selected.
    ''' </summary>
    Public Function ReturnSelectedItem() As System.Object Implements PluginUIInterface.IPlugin.ReturnSelectedItem
        If Not oF_ClassM Is Nothing AndAlso oF_ClassM.IsHandleCreated AndAlso Not oF_ClassM.Disposing AndAlso Not oF_ClassM.IsDisposed AndAlso Not oF_ClassM.GetClassTree().SelectedNode Is Nothing Then
            Return CType(Me.oF_ClassM.GetClassTree().SelectedNode.Tag, BddMod.Classification)
        End If
        ReturnSelectedItem = Nothing
    End Function
    ''' <summary>
    ''' Returns the checked second-level nodes' Classifications as an array. Through the ByRef
    ''' argument it also returns a text summary that lists whichever set, checked or unchecked, the
    ''' 25% threshold below selects.
    ''' </summary>
    Public Function ReturnCheckedItem(ByRef stReturnDataInLevelChecked As System.String) As System.Object Implements PluginUIInterface.IPlugin.ReturnCheckedItem
        Dim p_stReturnDataInLevelChecked As String
        Dim iIndexOfCollection As Integer
        Dim iCountNodesChecked As Integer
        Dim iCountNodesUnchecked As Integer
        Dim oClassification_ListToken() As BddMod.Classification
        Dim oStringBuilderClassificationChecked As System.Text.StringBuilder
        Dim oStringBuilderClassificationUnchecked As System.Text.StringBuilder
        Dim p_tvMain As TreeNode
        Dim oSubnode As TreeNode
        Dim oClassificationToken As BddMod.Classification
        Dim dPercentage As Double

        ' Cleared first, so the caller gets empty text when the form is unavailable or the tree
        ' has no subnodes.
        stReturnDataInLevelChecked = String.Empty

        If Not oF_ClassM Is Nothing AndAlso oF_ClassM.IsHandleCreated AndAlso Not oF_ClassM.Disposing AndAlso Not oF_ClassM.IsDisposed Then
            oClassification_ListToken = Nothing

            oStringBuilderClassificationChecked = New System.Text.StringBuilder
            oStringBuilderClassificationUnchecked = New System.Text.StringBuilder

            ' The index starts at -1, so the first ReDim Preserve creates a one-element array,
            ' which then grows by one per checked node. If no node is checked, the array stays
            ' Nothing and Nothing is returned.
            iIndexOfCollection = -1
            For Each p_tvMain In Me.oF_ClassM.GetClassTree().Nodes
                For Each oSubnode In p_tvMain.Nodes
                    If oSubnode.Checked Then
                        iIndexOfCollection += 1
                        ReDim Preserve oClassification_ListToken(iIndexOfCollection)
                        oClassification_ListToken(iIndexOfCollection) = CType(oSubnode.Tag, BddMod.Classification)

                        oClassificationToken = CType(oSubnode.Tag, BddMod.Classification)
                        ' Each id is preceded by the same StringTable entry. Substring(1) below
                        ' removes the first character of the joined text.
                        oStringBuilderClassificationChecked.Append(StringTable.ao(-493309441) & oClassificationToken.iSubClassification.ToString)
                        iCountNodesChecked += 1
                    Else
                        oClassificationToken = CType(oSubnode.Tag, BddMod.Classification)
                        oStringBuilderClassificationUnchecked.Append(StringTable.ao(-493309441) & oClassificationToken.iSubClassification.ToString)
                        iCountNodesUnchecked += 1
                    End If
                Next
            Next

            If iCountNodesChecked + iCountNodesUnchecked > 0 Then
                ' This is the share of subnodes left unchecked, computed as a Double. With 10
                ' subnodes and 2 unchecked it is 20, below 25, so the unchecked ids are listed.
                ' With 3 unchecked it is 30, so the 7 checked ids are listed instead.
                dPercentage = ((iCountNodesUnchecked / (iCountNodesChecked + iCountNodesUnchecked)) * 100)

                If dPercentage < 25 Then
                    ' At 0% nothing is unchecked, so a fixed StringTable entry replaces the list.
                    If iCountNodesUnchecked > 0 Then
                        p_stReturnDataInLevelChecked = oStringBuilderClassificationUnchecked.ToString.Substring(1) & StringTable.ao(-493309497)
                    Else
                        p_stReturnDataInLevelChecked = StringTable.ao(-493309494)
                    End If
                Else
                    ' At 100% nothing is checked, so another fixed entry is used.
                    If iCountNodesChecked > 0 Then
                        p_stReturnDataInLevelChecked = oStringBuilderClassificationChecked.ToString.Substring(1) & StringTable.ao(-493309474)
                    Else
                        p_stReturnDataInLevelChecked = StringTable.ao(-493309664)
                    End If
                End If
                stReturnDataInLevelChecked = p_stReturnDataInLevelChecked
            End If

            ' The array holds only checked nodes, in tree order.
            Return oClassification_ListToken
        End If
        Return Nothing
    End Function

    ''' <summary>
    ''' Returns the root node collection itself. The CType performs no conversion.
    ''' </summary>
    Public Function ReturnAllItems() As System.Object Implements PluginUIInterface.IPlugin.ReturnAllItems
        If Not oF_ClassM Is Nothing AndAlso oF_ClassM.IsHandleCreated AndAlso Not oF_ClassM.Disposing AndAlso Not oF_ClassM.IsDisposed Then
            Return CType(Me.oF_ClassM.GetClassTree().Nodes, TreeNodeCollection)
        End If
        Return Nothing
    End Function
    ''' <summary>
    ''' Hands out the TreeView control itself, so callers can change it directly.
    ''' </summary>
    Public Function ReturnControlOfItems() As System.Object Implements PluginUIInterface.IPlugin.ReturnControlOfItems
        If Not oF_ClassM Is Nothing AndAlso oF_ClassM.IsHandleCreated AndAlso Not oF_ClassM.Disposing AndAlso Not oF_ClassM.IsDisposed Then
            Return oF_ClassM.GetClassTree()
        End If
        Return Nothing
    End Function
    ''' <summary>
    ''' No dependent form names are reported.
    ''' </summary>
    Public Function ReturnNamesOfFormsDependingHolder() As String Implements PluginUIInterface.IPlugin.ReturnNamesOfFormsDependingHolder
        Return String.Empty
    End Function
    ''' <summary>
    ''' There are no sub-plugins, so no index or display names are returned.
    ''' </summary>
    Public Function ReturnIndexAndDisplayNamesOfSubPlugin() As System.String Implements PluginUIInterface.IPlugin.ReturnIndexAndDisplayNamesOfSubPlugin
        ReturnIndexAndDisplayNamesOfSubPlugin = String.Empty
    End Function
    ''' <summary>
    ''' There is nothing to select, since no sub-plugins exist.
    ''' </summary>
    Public Sub SelectSubMainPlugin(ByVal iIndexOfSubPlugin As System.Int32) Implements PluginUIInterface.IPlugin.SelectSubMainPlugin
    End Sub
    ''' <summary>
    ''' The ranking is a fixed StringTable entry.
    ''' </summary>
    Public Function ReturnRanking() As System.String Implements PluginUIInterface.IPlugin.ReturnRanking
        Return StringTable.ao(-493309653)
    End Function
    Public Function ReturnPluginSelectToShow() As System.String Implements PluginUIInterface.IPlugin.ReturnPluginSelectToShow
        ReturnPluginSelectToShow = String.Empty
    End Function
    ''' <summary>
    ''' Multi-mode ticking is never reported as active.
    ''' </summary>
    Public Function ReturnMultiModeTicking() As System.Boolean Implements PluginUIInterface.IPlugin.ReturnMultiModeTicking
        Return False
    End Function
    ''' <summary>
    ''' Multi-mode ticking requests are ignored.
    ''' </summary>
    Public Sub ApplyMultiModeTicking(ByVal oMultiOrSingleMode As Integer, ByVal oParameter As System.Object) Implements PluginUIInterface.IPlugin.ApplyMultiModeTicking
    End Sub
    ''' <summary>
    ''' Returns the same StringTable entry that the error dialogs in this class pass as their
    ''' caption.
    ''' </summary>
    Public Function ReturnTablesBddAssociated() As System.String Implements PluginUIInterface.IPlugin.ReturnTablesBddAssociated
        Return StringTable.ao(-493309468)
    End Function
    ''' <summary>
    ''' Requires exactly one argument, a TreeView. The opening type picks the action: Classification
    ''' or SubClassificationType opens F_Class in add mode, and SubClassification or
    ''' Classificationtype opens it in modify mode. Any other type does nothing. The result is
    ''' always Nothing, and a Nothing Arg throws inside the Try and is reported.
    ''' </summary>
    Public Function OpenForm1(ByVal oOpeningType As Object, ByVal oHandleParent As System.IntPtr, ByVal Arg() As Object) As Object Implements PluginUIInterface.IPlugin.OpenForm1
        Try
            Dim oF_Class As F_Class

            If Arg.Length = 1 Then
                oF_Class = New F_Class
                oF_Class.eClassificationType = oOpeningType
                oF_Class.oHandleParent = oHandleParent
                Select Case oF_Class.eClassificationType
                    Case BddMod.ClassificationType.Classification, BddMod.ClassificationType.SubClassificationType
                        oF_Class.Add(Me.oF_ClassM, CType(Arg(0), TreeView))
                    Case BddMod.ClassificationType.SubClassification, BddMod.ClassificationType.Classificationtype
                        oF_Class.Modify(Me.oF_ClassM, CType(Arg(0), TreeView))
                End Select
            End If
        Catch ex As Exception
            BddMod.oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, StringTable.ao(-493309468), MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
        Return Nothing
    End Function
    ''' <summary>
    ''' The opening type is ignored. stReturn starts at 0 and is returned after F_ClassS.Open. The
    ''' result is 0 when Arg does not hold exactly one element or when an error is reported.
    ''' </summary>
    Public Function OpenForm2(ByVal oOpeningType As Object, ByVal oHandleParent As System.IntPtr, ByVal Arg() As Object) As Object Implements PluginUIInterface.IPlugin.OpenForm2
        Try
            Dim stReturn As Integer
            Dim oF_ClassS As F_ClassS

            stReturn = 0
            If Arg.Length = 1 Then
                oF_ClassS = New F_ClassS
                oF_ClassS.oHandleParent = oHandleParent
                oF_ClassS.Open(CType(Arg(0), BddMod.Classification), stReturn)
            End If
            Return stReturn
        Catch ex As Exception
            BddMod.oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, StringTable.ao(-493309468), MessageBoxButtons.OK, MessageBoxIcon.None)
            Return 0
        End Try
    End Function
    ''' <summary>
    ''' This opening request is not supported and returns Nothing.
    ''' </summary>
    Public Function OpenForm3(ByVal oOpeningType As Object, ByVal oHandleParent As System.IntPtr, ByVal Arg() As Object) As Object Implements PluginUIInterface.IPlugin.OpenForm3
        OpenForm3 = Nothing
    End Function
    ''' <summary>
    ''' Switches the update button, the check label and the splitter's first panel between the hand
    ''' cursor and the default cursor.
    ''' </summary>
    Public Sub ChangeCursor(ByVal bExistCursor As Boolean) Implements PluginUIInterface.IPlugin.ChangeCursor
        If Not oF_ClassM Is Nothing AndAlso oF_ClassM.IsHandleCreated AndAlso Not oF_ClassM.Disposing AndAlso Not oF_ClassM.IsDisposed Then
            If bExistCursor Then
                oF_ClassM.GetUpdateButton().Cursor = System.Windows.Forms.Cursors.Hand
                oF_ClassM.GetCheckLabel().Cursor = System.Windows.Forms.Cursors.Hand
                oF_ClassM.GetSplitContainer().Panel1.Cursor = System.Windows.Forms.Cursors.Hand
            Else
                oF_ClassM.GetUpdateButton().Cursor = System.Windows.Forms.Cursors.Default
                oF_ClassM.GetCheckLabel().Cursor = System.Windows.Forms.Cursors.Default
                oF_ClassM.GetSplitContainer().Panel1.Cursor = System.Windows.Forms.Cursors.Default
            End If
        End If
    End Sub
    ''' <summary>
    ''' No values are provided, whatever the case or arguments.
    ''' </summary>
    Public Function ReturnValue(Optional ByVal iCase As System.Int32 = 0, Optional ByVal Arg() As System.Object = Nothing) As System.Object Implements PluginUIInterface.IPlugin.ReturnValue
        ReturnValue = Nothing
    End Function
    ''' <summary>
    ''' iCase is ignored, and the method only resizes the check label to fit its text. The width
    ''' limit is the panel width minus the button's width and X position. For example, a 300-pixel
    ''' panel with an 80-pixel button at X 10 gives 210. The method always returns Nothing.
    ''' </summary>
    Public Function ReturnControl(Optional ByVal iCase As System.Int32 = 0) As System.Object Implements PluginUIInterface.IPlugin.ReturnControl
        If Not oF_ClassM Is Nothing AndAlso oF_ClassM.IsHandleCreated AndAlso Not oF_ClassM.Disposing AndAlso Not oF_ClassM.IsDisposed Then
            BddMod.Set_SizeControlFromText(Me.oF_ClassM.GetCheckLabel(), Me.oF_ClassM.GetCheckLabel().Text, True, True, (Me.oF_ClassM.GetSplitContainer().Panel1.Width - Me.oF_ClassM.GetUpdateButton().Width - Me.oF_ClassM.GetUpdateButton().Location.X))
        End If
        Return Nothing
    End Function
    ''' <summary>
    ''' No column indexes are supplied.
    ''' </summary>
    Public Function ReturnIndexOfColumnsCollectionToApply() As System.Int32() Implements PluginUIInterface.IPlugin.ReturnIndexOfColumnsCollectionToApply
        Return Nothing
    End Function
End Class
