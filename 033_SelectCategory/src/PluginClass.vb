' Connects a host application to a category selection tree through the IPlugin interface, with the
' class itself serving as the plugin's form. Nearly every member that does work first checks that
' Me.fr exists, has a handle and is not being or already disposed, then either calls a delegate
' through Me.fr.Invoke or reads the TreeView returned by GetCategoryTree. Checkbox state lives
' only on third-level tree nodes. ApplyParameters writes that state from a parameter string, and
' ReturnCheckedItem reads it back as an array plus a compact id list.
' CategoryVariable.bGlobalInProgress is held True only while ApplyParameters changes checkboxes.
' The OpenForm members open the two category dialogs.
Imports PluginUIInterface
Imports System.Windows.Forms
Imports System.ComponentModel
''' <summary>
''' ReturnPlugin hands the host this instance as its Form. Interface members that have no behaviour
''' here return Nothing, an empty string or False.
''' </summary>
Public Class PluginClass
    Implements IPlugin

    Public Sub New()
        InitializeComponent()
    End Sub

    Public Function ReturnPlugin() As System.Windows.Forms.Form Implements PluginUIInterface.IPlugin.ReturnPlugin
        Return Me
    End Function

    ''' <summary>
    ''' LoadDataAll, LoadData1 and LoadData2 all ignore oRefreshType and run the same reload
    ''' delegate. A refresh of any kind therefore rebuilds the category list the same way.
    ''' </summary>
    Public Sub LoadDataAll(ByVal oRefreshType As Integer) Implements PluginUIInterface.IPlugin.LoadDataAll
        ' This four-part guard is repeated throughout the class. When Me.fr is missing, has no
        ' handle yet, or is being or has been disposed, the call is skipped silently rather than
        ' reaching Invoke.
        If Me.fr IsNot Nothing AndAlso Me.fr.IsHandleCreated = True AndAlso
            Me.fr.Disposing = False AndAlso Me.fr.IsDisposed = False Then
            Me.fr.Invoke(Me.fr.LoadSelectCategoryDelegate)
        End If
    End Sub

    Public Sub LoadData1(ByVal oRefreshType As Integer) Implements PluginUIInterface.IPlugin.LoadData1
        If Me.fr IsNot Nothing AndAlso Me.fr.IsHandleCreated = True AndAlso
            Me.fr.Disposing = False AndAlso Me.fr.IsDisposed = False Then
            Me.fr.Invoke(Me.fr.LoadSelectCategoryDelegate)
        End If
    End Sub

    Public Sub LoadData2(ByVal oRefreshType As Integer) Implements PluginUIInterface.IPlugin.LoadData2
        If Me.fr IsNot Nothing AndAlso Me.fr.IsHandleCreated = True AndAlso
            Me.fr.Disposing = False AndAlso Me.fr.IsDisposed = False Then
            Me.fr.Invoke(Me.fr.LoadSelectCategoryDelegate)
        End If
    End Sub

    Public Sub LoadDataNo(ByVal oRefreshType As Integer) Implements PluginUIInterface.IPlugin.LoadDataNo

    End Sub

    ''' <summary>
    ''' Translation runs before presentation, and each delegate receives Me.fr as its argument.
    ''' </summary>
    Public Sub ReloadUserInterface() Implements PluginUIInterface.IPlugin.ReloadUserInterface
        If Me.fr IsNot Nothing AndAlso Me.fr.IsHandleCreated = True AndAlso
            Me.fr.Disposing = False AndAlso Me.fr.IsDisposed = False Then
            Me.fr.Invoke(Me.fr.Translate_F_CatMDelegate, Me.fr)
            Me.fr.Invoke(Me.fr.Presentation_F_CatMDelegate, Me.fr)
        End If
    End Sub

    Public Sub ReloadDateToday() Implements PluginUIInterface.IPlugin.ReloadDateToday

    End Sub

    ''' <summary>
    ''' A reset checks every category again by running the all-check delegate.
    ''' </summary>
    Public Sub ResetData() Implements PluginUIInterface.IPlugin.ResetData
        If Me.fr IsNot Nothing AndAlso Me.fr.IsHandleCreated = True AndAlso
            Me.fr.Disposing = False AndAlso Me.fr.IsDisposed = False Then
            Me.fr.Invoke(Me.fr.SelectCategoryAllCheckDelegate)
        End If
    End Sub

    ''' <summary>
    ''' Takes a string such as "x/ids|mode". The part after the first "/" is split on "|". Its first
    ''' field goes to Ctrl_IfListsJoined, and the second field chooses whether matching or
    ''' non-matching leaves end up checked. Input that is Nothing, empty, or short of either
    ''' separator changes nothing.
    ''' </summary>
    Public Sub ApplyParameters(ByVal stParameters As String) Implements PluginUIInterface.IPlugin.ApplyParameters
        Try
            If Me.fr IsNot Nothing AndAlso Me.fr.IsHandleCreated = True AndAlso
                Me.fr.Disposing = False AndAlso Me.fr.IsDisposed = False AndAlso
                stParameters <> Nothing AndAlso stParameters <> String.Empty Then
                Dim oParametersArray As String() = stParameters.Split("/"c)
                ' Only the second "/" segment is used, and any later segments are ignored.
                If oParametersArray.Length > 1 Then
                    Dim oParameters As String() = oParametersArray(1).Split("|"c)
                    If oParameters.Length > 1 Then
                        ' Nodes whose Tag is Nothing are given this blank Category, so
                        ' iSubCategory can still be read for them.
                        Dim oEmptyCategory As New GesFineBdd.BddMod.Category
                        CategoryVariable.bGlobalInProgress = True
                        ' The first two levels are only walked to reach the third-level leaves,
                        ' whose Checked state is the one that matters.
                        For Each oNodeLevel01 As TreeNode In CType(Me.fr.GetCategoryTree(), TreeView).Nodes
                            For Each oNodeLevel02 As TreeNode In oNodeLevel01.Nodes
                                For Each oNodeLevel03 As TreeNode In oNodeLevel02.Nodes
                                    Dim oCategory As GesFineBdd.BddMod.Category = If(oNodeLevel03.Tag Is Nothing, oEmptyCategory, CType(oNodeLevel03.Tag, GesFineBdd.BddMod.Category))
                                    Dim bJoined As Boolean = GesFineBdd.BddMod.Ctrl_IfListsJoined(oCategory.iSubCategory.ToString, oParameters(0), String.Empty)
                                    ' A leaf is checked when it is joined and the mode field
                                    ' equals the first resource text, or when it is not joined and
                                    ' the field equals the second. Any other mode value unchecks
                                    ' every leaf.
                                    If (bJoined = True AndAlso oParameters(1) = TextResources.ao(1383336541)) OrElse
                                        (bJoined = False AndAlso oParameters(1) = TextResources.ao(1383336532)) Then
                                        ' Checked is written only when it differs from the wanted
                                        ' state.
                                        If oNodeLevel03.Checked = False Then
                                            oNodeLevel03.Checked = True
                                        End If
                                    Else
                                        If oNodeLevel03.Checked = True Then
                                            oNodeLevel03.Checked = False
                                        End If
                                    End If
                                Next
                                ' Each second-level node is collapsed once all its leaves have
                                ' been set.
                                oNodeLevel02.Collapse()
                            Next
                        Next
                        ' The flag is cleared before colouring, so both colouring calls receive
                        ' False.
                        CategoryVariable.bGlobalInProgress = False
                        ' Top-level nodes are looked up by key: "False" is coloured with the debit
                        ' colour and "True" with the credit colour. Each call starts from the
                        ' FirstNode under that key.
                        GesFineBdd.BddMod.Treeview_ColorCheckAllNodeslevel01(CType(Me.fr.GetCategoryTree(), TreeView), CType(Me.fr.GetCategoryTree(), TreeView).Nodes(Boolean.FalseString).FirstNode, GesFineBdd.GesFineColor.ColorTextSelect, GesFineBdd.GesFineColor.ColorTextDebit, CategoryVariable.bGlobalInProgress)
                        GesFineBdd.BddMod.Treeview_ColorCheckAllNodeslevel01(CType(Me.fr.GetCategoryTree(), TreeView), CType(Me.fr.GetCategoryTree(), TreeView).Nodes(Boolean.TrueString).FirstNode, GesFineBdd.GesFineColor.ColorTextSelect, GesFineBdd.GesFineColor.ColorTextCredit, CategoryVariable.bGlobalInProgress)
                        ' The label refresh runs after all checkboxes are final, and only then are
                        ' the plugin tables updated in single mode.
                        Me.fr.Invoke(Me.fr.SelectCategoryUpdateLabelDelegate)
                        GesFineBdd.BddMod.Update_PluginTables(TextResources.ao(1383336514), True, GesFineBdd.BddMod.MultiOrSingleMode.SingleMode)
                    End If
                End If
            End If
        Catch ex As Exception
            ' The flag is cleared here too, so an exception partway through the loop cannot leave
            ' it True. The error is shown in a dialog and is not rethrown.
            CategoryVariable.bGlobalInProgress = False
            GesFineBdd.BddMod.oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, TextResources.ao(1383336479), MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    Public Function ReturnParametersSelected() As String Implements PluginUIInterface.IPlugin.ReturnParametersSelected
        Return String.Empty
    End Function

    Public Function ReturnParametersSaved(ByVal iIndexOfSubPlugin As Integer) As String Implements PluginUIInterface.IPlugin.ReturnParametersSaved
        Return String.Empty
    End Function

    Public Sub DefineParametersSaved(ByVal iIndexOfSubPlugin As Integer, ByVal stParameters As String) Implements PluginUIInterface.IPlugin.DefineParametersSaved

    End Sub

    ''' <summary>
    ''' Returns Nothing when nothing is selected or the selected node's Tag is Nothing.
    ''' </summary>
    Public Function ReturnSelectedItem() As Object Implements PluginUIInterface.IPlugin.ReturnSelectedItem
        If Me.fr IsNot Nothing AndAlso Me.fr.IsHandleCreated = True AndAlso
            Me.fr.Disposing = False AndAlso Me.fr.IsDisposed = False Then
            If CType(Me.fr.GetCategoryTree(), TreeView).SelectedNode IsNot Nothing Then
                Return CType(CType(Me.fr.GetCategoryTree(), TreeView).SelectedNode.Tag, GesFineBdd.BddMod.Category)
            End If
        End If
        Return Nothing
    End Function

    ''' <summary>
    ''' Returns the checked leaves' Category objects and, through the ByRef argument, a string
    ''' listing whichever of the checked or unchecked ids is the shorter form.
    ''' </summary>
    Public Function ReturnCheckedItem(ByRef stReturnDataInLevelChecked As String) As Object Implements PluginUIInterface.IPlugin.ReturnCheckedItem
        stReturnDataInLevelChecked = String.Empty
        If Me.fr IsNot Nothing AndAlso Me.fr.IsHandleCreated = True AndAlso
            Me.fr.Disposing = False AndAlso Me.fr.IsDisposed = False Then
            ' oCategories stays Nothing when no leaf is checked. Otherwise it grows by one slot
            ' per checked leaf through ReDim Preserve.
            Dim oCategories As GesFineBdd.BddMod.Category() = Nothing
            Dim stBuilderChecked As New System.Text.StringBuilder
            Dim stBuilderUnChecked As New System.Text.StringBuilder
            Dim iIndex As Integer = -1
            Dim iCountChecked As Integer = 0
            Dim iCountUnChecked As Integer = 0
            For Each oNodeLevel01 As TreeNode In CType(Me.fr.GetCategoryTree(), TreeView).Nodes
                For Each oNodeLevel02 As TreeNode In oNodeLevel01.Nodes
                    For Each oNodeLevel03 As TreeNode In oNodeLevel02.Nodes
                        If oNodeLevel03.Checked = True Then
                            iIndex += 1
                            ReDim Preserve oCategories(iIndex)
                            oCategories(iIndex) = If(oNodeLevel03.Tag Is Nothing,
                                            New GesFineBdd.BddMod.Category, CType(oNodeLevel03.Tag, GesFineBdd.BddMod.Category))
                            ' Both builders prefix every subcategory id with the same resource
                            ' text, so each built list starts with that text.
                            stBuilderChecked.Append(TextResources.ao(1383336565) & CType(If(oNodeLevel03.Tag Is Nothing,
                                            New GesFineBdd.BddMod.Category, CType(oNodeLevel03.Tag, GesFineBdd.BddMod.Category)), GesFineBdd.BddMod.Category).iSubCategory.ToString)
                            iCountChecked += 1
                        Else
                            stBuilderUnChecked.Append(TextResources.ao(1383336565) & CType(If(oNodeLevel03.Tag Is Nothing,
                                            New GesFineBdd.BddMod.Category, CType(oNodeLevel03.Tag, GesFineBdd.BddMod.Category)), GesFineBdd.BddMod.Category).iSubCategory.ToString)
                            iCountUnChecked += 1
                        End If
                    Next
                Next
            Next
            ' With no leaves at all, the output string keeps the empty value set at the top.
            If iCountChecked + iCountUnChecked > 0 Then
                ' VB's "/" operator divides as floating point. For example, 2 unchecked out of 10
                ' gives 20 (below 25), so the unchecked ids are returned. 3 out of 10 gives 30, so
                ' the checked ids are returned instead.
                If ((iCountUnChecked / (iCountChecked + iCountUnChecked)) * 100) < 25 Then
                    If iCountUnChecked > 0 Then
                        ' Substring(1) removes the first character of the built list before the
                        ' suffix text is appended.
                        stReturnDataInLevelChecked = stBuilderUnChecked.ToString.Substring(1) & TextResources.ao(1383336557)
                    Else
                        ' This branch is reached when every leaf is checked, so a fixed text
                        ' replaces an id list.
                        stReturnDataInLevelChecked = TextResources.ao(1383336602)
                    End If
                ElseIf iCountChecked > 0 Then
                    stReturnDataInLevelChecked = stBuilderChecked.ToString.Substring(1) & TextResources.ao(1383336598)
                Else
                    ' This branch is reached only when no leaf is checked.
                    stReturnDataInLevelChecked = TextResources.ao(1383336588)
                End If
            End If
            ' The array always holds the checked categories, even when the string describes the
            ' unchecked ones.
            Return oCategories
        End If
        Return Nothing
    End Function

    ''' <summary>
    ''' Returns the tree's top-level node collection, whereas ReturnControlOfItems returns the tree
    ''' object itself.
    ''' </summary>
    Public Function ReturnAllItems() As Object Implements PluginUIInterface.IPlugin.ReturnAllItems
        If Me.fr IsNot Nothing AndAlso Me.fr.IsHandleCreated = True AndAlso
            Me.fr.Disposing = False AndAlso Me.fr.IsDisposed = False Then
            Return CType(Me.fr.GetCategoryTree(), TreeView).Nodes
        End If
        Return Nothing
    End Function

    Public Function ReturnControlOfItems() As Object Implements PluginUIInterface.IPlugin.ReturnControlOfItems
        If Me.fr IsNot Nothing AndAlso Me.fr.IsHandleCreated = True AndAlso
            Me.fr.Disposing = False AndAlso Me.fr.IsDisposed = False Then
            Return Me.fr.GetCategoryTree()
        End If
        Return Nothing
    End Function

    Public Function ReturnNamesOfFormsDependingHolder() As String Implements PluginUIInterface.IPlugin.ReturnNamesOfFormsDependingHolder
        Return String.Empty
    End Function

    Public Function ReturnIndexAndDisplayNamesOfSubPlugin() As String Implements PluginUIInterface.IPlugin.ReturnIndexAndDisplayNamesOfSubPlugin
        Return String.Empty
    End Function

    Public Sub SelectSubMainPlugin(ByVal iIndexOfSubPlugin As Integer) Implements PluginUIInterface.IPlugin.SelectSubMainPlugin

    End Sub

    ''' <summary>
    ''' ReturnRanking returns a fixed resource text. ReturnTablesBddAssociated returns the text with
    ''' the same key that the error dialogs use as their caption.
    ''' </summary>
    Public Function ReturnRanking() As String Implements PluginUIInterface.IPlugin.ReturnRanking
        Return TextResources.ao(1383336633)
    End Function

    Public Function ReturnPluginSelectToShow() As String Implements PluginUIInterface.IPlugin.ReturnPluginSelectToShow
        Return String.Empty
    End Function

    Public Function ReturnMultiModeTicking() As Boolean Implements PluginUIInterface.IPlugin.ReturnMultiModeTicking
        Return False
    End Function

    Public Sub ApplyMultiModeTicking(ByVal oMultiOrSingleMode As Integer, ByVal oParameter As Object) Implements PluginUIInterface.IPlugin.ApplyMultiModeTicking

    End Sub

    Public Function ReturnTablesBddAssociated() As String Implements PluginUIInterface.IPlugin.ReturnTablesBddAssociated
        Return TextResources.ao(1383336479)
    End Function

    ''' <summary>
    ''' Arg must hold exactly one element, which is passed on with Me.fr. If Arg is Nothing,
    ''' Arg.Length throws, and the exception lands in the Catch, which shows a dialog and returns
    ''' Nothing.
    ''' </summary>
    Public Function OpenForm1(ByVal oOpeningType As Object, ByVal oHandleParent As IntPtr, ByVal Arg() As Object) As Object Implements PluginUIInterface.IPlugin.OpenForm1
        Try
            If Arg.Length = 1 Then
                Dim oFormCategory As New CategorySelectForm
                oFormCategory.eCategoryType = oOpeningType
                oFormCategory.oHandleParent = oHandleParent
                ' The two add modes (category, sub-category) open the dialog in add mode, the two
                ' rename modes in modify mode. Any other type opens nothing.
                Select Case oFormCategory.eCategoryType
                    Case GesFineBdd.BddMod.CategoryType.cPlanCategory, GesFineBdd.BddMod.CategoryType.cSubCategoryRawMaterial
                        oFormCategory.Add(Me.fr, Arg(0))
                    Case GesFineBdd.BddMod.CategoryType.cSubCategory, GesFineBdd.BddMod.CategoryType.cProjectSubCategory
                        oFormCategory.Modify(Me.fr, Arg(0))
                End Select
            End If
            Return Nothing
        Catch ex As Exception
            GesFineBdd.BddMod.oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, TextResources.ao(1383336479), MessageBoxButtons.OK, MessageBoxIcon.None)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' The result is 0 unless Arg has exactly one element. In that case it is whatever oCodeReturn
    ''' holds after Open, which receives Arg(0) cast to Category.
    ''' </summary>
    Public Function OpenForm2(ByVal oOpeningType As Object, ByVal oHandleParent As IntPtr, ByVal Arg() As Object) As Object Implements PluginUIInterface.IPlugin.OpenForm2
        Try
            Dim oCodeReturn As Integer = 0
            If Arg.Length = 1 Then
                Dim oFormCategoryS As New CategorySelectForm2
                oFormCategoryS.oHandleParent = oHandleParent
                oFormCategoryS.Open(CType(Arg(0), GesFineBdd.BddMod.Category), oCodeReturn)
            End If
            Return oCodeReturn
        Catch ex As Exception
            GesFineBdd.BddMod.oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, TextResources.ao(1383336479), MessageBoxButtons.OK, MessageBoxIcon.None)
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' The opening type and arguments are ignored, and the tree is sorted ascending through the
    ''' sort delegate.
    ''' </summary>
    Public Function OpenForm3(ByVal oOpeningType As Object, ByVal oHandleParent As IntPtr, ByVal Arg() As Object) As Object Implements PluginUIInterface.IPlugin.OpenForm3
        If Me.fr IsNot Nothing AndAlso Me.fr.IsHandleCreated = True AndAlso
           Me.fr.Disposing = False AndAlso Me.fr.IsDisposed = False Then
            Me.fr.Invoke(Me.fr.SelectCategorySortASCDelegate)
        End If
        Return Nothing
    End Function

    ''' <summary>
    ''' True sets the hand cursor on the toolstrip, the check label and the split container's first
    ''' panel. False restores the default cursor on the same three controls.
    ''' </summary>
    Public Sub ChangeCursor(ByVal bExistCursor As Boolean) Implements PluginUIInterface.IPlugin.ChangeCursor
        If Me.fr IsNot Nothing AndAlso Me.fr.IsHandleCreated = True AndAlso
           Me.fr.Disposing = False AndAlso Me.fr.IsDisposed = False Then
            If bExistCursor = True Then
                Me.fr.GetCategoryToolStrip().Cursor = System.Windows.Forms.Cursors.Hand
                Me.fr.GetCheckLabel().Cursor = System.Windows.Forms.Cursors.Hand
                Me.fr.GetSplitContainer().Panel1.Cursor = System.Windows.Forms.Cursors.Hand
            Else
                Me.fr.GetCategoryToolStrip().Cursor = System.Windows.Forms.Cursors.Default
                Me.fr.GetCheckLabel().Cursor = System.Windows.Forms.Cursors.Default
                Me.fr.GetSplitContainer().Panel1.Cursor = System.Windows.Forms.Cursors.Default
            End If
        End If
    End Sub

    Public Function ReturnValue(Optional ByVal iCase As Integer = 0, Optional ByVal Arg() As Object = Nothing) As Object Implements PluginUIInterface.IPlugin.ReturnValue
        Return Nothing
    End Function

    ''' <summary>
    ''' Resizes the check label to fit its text within the free width to the right of the toolstrip,
    ''' and always returns Nothing.
    ''' </summary>
    Public Function ReturnControl(Optional ByVal iCase As Integer = 0) As Object Implements PluginUIInterface.IPlugin.ReturnControl
        If Me.fr IsNot Nothing AndAlso Me.fr.IsHandleCreated = True AndAlso
           Me.fr.Disposing = False AndAlso Me.fr.IsDisposed = False Then
            ' The width limit is the panel width minus the toolstrip's width and X position. For
            ' example, 300 - 120 - 10 gives 170 pixels.
            GesFineBdd.BddMod.Set_SizeControlFromText(Me.fr.GetCheckLabel(), Me.fr.GetCheckLabel().Text, True, True,
                                                      ((Me.fr.GetSplitContainer().Panel1.Width - Me.fr.GetCategoryToolStrip().Width) - Me.fr.GetCategoryToolStrip().Location.X))
        End If
        Return Nothing
    End Function

    Public Function ReturnIndexOfColumnsCollectionToApply() As Int32() Implements PluginUIInterface.IPlugin.ReturnIndexOfColumnsCollectionToApply
        Return Nothing
    End Function

End Class
