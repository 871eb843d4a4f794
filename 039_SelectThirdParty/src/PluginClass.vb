Imports GesFineBdd.BddMod
Imports GesFineMsg.Msg
Imports GesFineMsg.Msg.MsgResources
Imports PluginUIInterface.ShowPlugin
Imports GesFineBdd.ShowPosition
Imports System.ComponentModel
Imports System.Windows.Forms

''' <summary>
''' Host-facing shell that forwards each call to the embedded SelectThirdPartyForm. Every call first
''' checks that the form exists, has a handle and is not being disposed, because Control.Invoke
''' throws without a live handle.
''' </summary>
Public Class PluginClass
    Implements PluginUIInterface.IPlugin

#Region "Variables Globales de la Classe"


#End Region

#Region "Create and kill the form"

    'Initialise the form
    Public Sub New()

        ' This call is required by the Win Form Designer.
        Me.InitializeComponent()
    End Sub


    'Return the form in order to use it by the main form
    Function ReturnPlugin() As System.Windows.Forms.Form Implements PluginUIInterface.IPlugin.ReturnPlugin

        ' The plugin itself is the form handed to the host. It holds the selector as a borderless
        ' child that fills it.
        Return Me

    End Function


    'Load the tree with the necessary rights according to user's profile
    Public Sub LoadDataAll(ByVal oRefreshType As Integer) Implements PluginUIInterface.IPlugin.LoadDataAll

        'Check the checkbox
        If Not oSelectThirdpartyPlugin Is Nothing AndAlso oSelectThirdpartyPlugin.IsHandleCreated AndAlso Not oSelectThirdpartyPlugin.Disposing AndAlso Not oSelectThirdpartyPlugin.IsDisposed Then

            ' The flag is shared and keeps this value after the call. Only LoadData1 sets it to
            ' True before reloading.
            ThirdPartySetting.bKeepUnTicked = False
            oSelectThirdpartyPlugin.Invoke(oSelectThirdpartyPlugin.LoadSelectThirdPartyDelegate)
        End If

    End Sub


    Public Sub LoadData1(ByVal oRefreshType As Integer) Implements PluginUIInterface.IPlugin.LoadData1

        'Check the checkbox
        If Not oSelectThirdpartyPlugin Is Nothing AndAlso oSelectThirdpartyPlugin.IsHandleCreated AndAlso Not oSelectThirdpartyPlugin.Disposing AndAlso Not oSelectThirdpartyPlugin.IsDisposed Then
            ' Unlike LoadDataAll and LoadData2, which clear the flag before the same reload.
            ThirdPartySetting.bKeepUnTicked = True
            oSelectThirdpartyPlugin.Invoke(oSelectThirdpartyPlugin.LoadSelectThirdPartyDelegate)
        End If

    End Sub


    Public Sub LoadData2(ByVal oRefreshType As Integer) Implements PluginUIInterface.IPlugin.LoadData2

        'Check the checkbox
        If Not oSelectThirdpartyPlugin Is Nothing AndAlso oSelectThirdpartyPlugin.IsHandleCreated AndAlso Not oSelectThirdpartyPlugin.Disposing AndAlso Not oSelectThirdpartyPlugin.IsDisposed Then
            ThirdPartySetting.bKeepUnTicked = False
            oSelectThirdpartyPlugin.Invoke(oSelectThirdpartyPlugin.LoadSelectThirdPartyDelegate)
        End If

    End Sub


    Public Sub LoadDataNo(ByVal oRefreshType As Integer) Implements PluginUIInterface.IPlugin.LoadDataNo
        ' Nothing to do here
    End Sub


    'Change the language of the form
    Public Sub ReloadUserInterface() Implements PluginUIInterface.IPlugin.ReloadUserInterface

        'Change language
        If Not oSelectThirdpartyPlugin Is Nothing AndAlso oSelectThirdpartyPlugin.IsHandleCreated AndAlso Not oSelectThirdpartyPlugin.Disposing AndAlso Not oSelectThirdpartyPlugin.IsDisposed Then
            ' Text is translated before Presentation_F_TPM runs, the same order used when the form
            ' is built. Both run synchronously on the form's thread.
            oSelectThirdpartyPlugin.Invoke(oSelectThirdpartyPlugin.Translate_F_TPMDelegate, oSelectThirdpartyPlugin)
            oSelectThirdpartyPlugin.Invoke(oSelectThirdpartyPlugin.Presentation_F_TPMDelegate, oSelectThirdpartyPlugin)
        End If
    End Sub

    Public Sub ReloadDateToday() Implements PluginUIInterface.IPlugin.ReloadDateToday

        ' Used when the day changes to reset things that happens date-related, there's nothing to doing the selection tree
    End Sub

    'Show all necessary rights according to the filter without the rights selected
    Public Sub ResetData() Implements PluginUIInterface.IPlugin.ResetData

        'Removed all checkbox
        If Not oSelectThirdpartyPlugin Is Nothing AndAlso oSelectThirdpartyPlugin.IsHandleCreated AndAlso Not oSelectThirdpartyPlugin.Disposing AndAlso Not oSelectThirdpartyPlugin.IsDisposed Then
            oSelectThirdpartyPlugin.Invoke(oSelectThirdpartyPlugin.SelectThirdPartyAllCheckDelegate)
        End If

    End Sub


    'Retrieve the source form parameters in order to apply them in this plugin
    Public Sub ApplyParameters(ByVal stParameters As String) Implements PluginUIInterface.IPlugin.ApplyParameters
        Try

            If Not oSelectThirdpartyPlugin Is Nothing AndAlso oSelectThirdpartyPlugin.IsHandleCreated AndAlso Not oSelectThirdpartyPlugin.Disposing AndAlso Not oSelectThirdpartyPlugin.IsDisposed Then
                ' Null or empty parameters leave the tree untouched. The jump lands inside the
                ' Try, so nothing else runs.
                If stParameters = Nothing OrElse stParameters = String.Empty Then : GoTo END_ApplyParameters : End If

                Dim stStringTemp() As String

                ' Only the segment after the first "/" is used, and it is split on "|" into a list
                ' and a marker. For example, "x/12|NODATA" gives list "12" and marker "NODATA".
                ' Later segments are ignored.
                stStringTemp = stParameters.Split("/"c)
                If stStringTemp.Length > 1 Then
                    Dim stTemp() As String = stStringTemp(1).Split("|"c)
                    ' Without a "|" there is no marker, and the tree is left as it is.
                    If stTemp.Length > 1 Then   'Gestion du cas ou aucune sélection
                        '1. Cleaning the parameters
                        Dim bCheck As Boolean
                        Dim oThirdParty As New ThirdParty

                        'Here we go through the list and check that each entitlement
                        'list is the one that is selected in the original selector 
                        '(If it were not this same right then non-checked)

                        ThirdPartyVariable.bGlobalInProgress = True

                        ' Only the roots and their direct children are walked, and each child's
                        ' Tag must be a ThirdParty. Any cast failure is caught below.
                        For Each oNode As TreeNode In oSelectThirdpartyPlugin.ThirdPartyTree.Nodes
                            For Each oNodeToCheck As TreeNode In oNode.Nodes
                                oThirdParty = CType(oNodeToCheck.Tag, ThirdParty)
                                ' Ids are rendered with Get_SQLWhereFromIntegerArray, the same
                                ' form ReturnCheckedItem emits. Marker NODATA ticks nodes where
                                ' this call is true. Marker ALLDATA ticks nodes where it is false.
                                ' Every other node is unticked.
                                bCheck = Ctrl_IfListsJoined(Get_SQLWhereFromIntegerArray(oThirdParty.iIdThirdParty), stTemp(0), String.Empty)
                                If bCheck AndAlso stTemp(1) = "NODATA" Then
                                    'Cas ou la liste gauche est joigniable et deselected = NODATA
                                    If oNodeToCheck.Checked Then
                                        ' Checked is only written when it changes. Continue For
                                        ' skips the untick step below.
                                        Continue For
                                    Else
                                        oNodeToCheck.Checked = True
                                        Continue For
                                    End If
                                ElseIf bCheck OrElse stTemp(1) <> "ALLDATA" Then
                                Else
                                    'Cas ou la liste gauche est non-joigniable et selected = ALLDATA
                                    If oNodeToCheck.Checked Then
                                        Continue For
                                    Else
                                        oNodeToCheck.Checked = True
                                        Continue For
                                    End If
                                End If
                                'Si le node n'est pas dans la liste gauche on l'uncheck
                                If oNodeToCheck.Checked Then
                                    oNodeToCheck.Checked = False
                                End If
                            Next
                            ' Each root is left collapsed once its children are applied.
                            oNode.Collapse()
                        Next
                        ' Cleared before colouring, so the colouring calls receive False.
                        ThirdPartyVariable.bGlobalInProgress = False

                        ' Roots are looked up by the keys "False" and "True". The first gets the
                        ' debit colour, the second the credit colour.
                        Treeview_ColorCheckAllNodeslevel01(oSelectThirdpartyPlugin.ThirdPartyTree, oSelectThirdpartyPlugin.ThirdPartyTree.Nodes(Boolean.FalseString).FirstNode, GesFineBdd.GesFineColor.ColorTextSelect, GesFineBdd.GesFineColor.ColorTextDebit, ThirdPartyVariable.bGlobalInProgress)
                        Treeview_ColorCheckAllNodeslevel01(oSelectThirdpartyPlugin.ThirdPartyTree, oSelectThirdpartyPlugin.ThirdPartyTree.Nodes(Boolean.TrueString).FirstNode, GesFineBdd.GesFineColor.ColorTextSelect, GesFineBdd.GesFineColor.ColorTextCredit, ThirdPartyVariable.bGlobalInProgress)

                        '2. Updating the label of the number of items wrote in bold 
                        oSelectThirdpartyPlugin.Invoke(oSelectThirdpartyPlugin.SelectThirdPartyUpdateLabelDelegate)

                        'Broadcast the parameter to others plugins
                        Update_PluginTables(oSelectThirdpartyPlugin.Name, True, MultiOrSingleMode.SingleMode)

                    End If
                End If
            End If
END_ApplyParameters:
        Catch ex As Exception
            ' Reset here too, so a pass that fails midway cannot leave the bulk flag raised.
            ThirdPartyVariable.bGlobalInProgress = False
            oMsg.ShowDialog(ex.Message & System.Environment.NewLine & ex.StackTrace, "Error", MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try

    End Sub


    'Return the parameters chosen in order to save them
    Public Function ReturnParametersSelected() As String Implements PluginUIInterface.IPlugin.ReturnParametersSelected
        Return String.Empty
    End Function


    'Return the parameter to save  
    Public Function ReturnParametersSaved(ByVal iIndexOfSubPlugin As Integer) As String Implements PluginUIInterface.IPlugin.ReturnParametersSaved
        Return String.Empty
    End Function


    'Define the parameter to save  
    Public Sub DefineParametersSaved(ByVal iIndexOfSubPlugin As Integer, ByVal stParameters As String) Implements PluginUIInterface.IPlugin.DefineParametersSaved
        ' Nothing to do here
    End Sub


    'Returns the item as selected for the plugin UI
    Public Function ReturnSelectedItem() As Object Implements PluginUIInterface.IPlugin.ReturnSelectedItem
        If Not oSelectThirdpartyPlugin Is Nothing AndAlso oSelectThirdpartyPlugin.IsHandleCreated AndAlso Not oSelectThirdpartyPlugin.Disposing AndAlso Not oSelectThirdpartyPlugin.IsDisposed AndAlso oSelectThirdpartyPlugin.ThirdPartyTree.SelectedNode IsNot Nothing Then
            Return CType(oSelectThirdpartyPlugin.ThirdPartyTree.SelectedNode.Tag, ThirdParty)
        End If
        Return Nothing
    End Function


    'Returns the items as checked for the child plugin
    Public Function ReturnCheckedItem(ByRef stReturnDataInLevelChecked As String) As Object Implements PluginUIInterface.IPlugin.ReturnCheckedItem

        'null the var to erase the previous content 
        stReturnDataInLevelChecked = String.Empty

        If Not oSelectThirdpartyPlugin Is Nothing AndAlso oSelectThirdpartyPlugin.IsHandleCreated AndAlso Not oSelectThirdpartyPlugin.Disposing AndAlso Not oSelectThirdpartyPlugin.IsDisposed Then
            Dim iC, iK, iU As Integer
            Dim oTpList() As ThirdParty = Nothing
            Dim oStCheck As New Text.StringBuilder
            Dim oStUnCheck As New Text.StringBuilder

            'Variables pour savoir si l'utilisateur veut supprimer la selection par niveau
            iC = -1
            For Each oNode As TreeNode In oSelectThirdpartyPlugin.ThirdPartyTree.Nodes
                For Each oNodeCheck As TreeNode In oNode.Nodes
                    'Recherche de tous les Thirdparty check
                    If oNodeCheck.Checked Then
                        iC = iC + 1
                        ' iC starts at -1, so the first ticked leaf lands at index 0. The array
                        ' grows by one slot per ticked leaf.
                        ReDim Preserve oTpList(iC)
                        oTpList(iC) = CType(oNodeCheck.Tag, ThirdParty)
                        oStCheck.Append("|" & Get_SQLWhereFromIntegerArray(CType(oNodeCheck.Tag, ThirdParty).iIdThirdParty))
                        iK += 1
                    Else
                        oStUnCheck.Append("|" & Get_SQLWhereFromIntegerArray(CType(oNodeCheck.Tag, ThirdParty).iIdThirdParty))
                        iU += 1
                    End If
                Next
            Next

            ' An empty tree leaves the output string empty. Otherwise the encoding depends on the
            ' share of unticked leaves. Under 25% sends the unticked ids plus "|D", or NODATA when
            ' none are unticked. Otherwise it sends the ticked ids plus "|C", or ALLDATA when none
            ' are ticked. For example, 10 leaves with 2 unticked is 20% and sends the unticked
            ' list. With 3 unticked it is 30% and sends the ticked list.
            If iK + iU > 0 Then
                ' VB "/" divides in Double. So exactly 25% (1 of 4) goes to the ticked branch.
                If iU / (iK + iU) * 100 < 25 Then
                    If iU > 0 Then
                        ' Substring(1) drops the leading "|" that each Append adds.
                        stReturnDataInLevelChecked = oStUnCheck.ToString.Substring(1) & "|D"
                    Else
                        stReturnDataInLevelChecked = "NODATA"
                    End If
                Else
                    If iK > 0 Then
                        stReturnDataInLevelChecked = oStCheck.ToString.Substring(1) & "|C"
                    Else
                        stReturnDataInLevelChecked = "ALLDATA"
                    End If
                End If
            End If
            ' Returns Nothing when no leaf is ticked. Otherwise it returns the ticked ThirdParty
            ' objects in tree order.
            Return oTpList
        End If
        Return Nothing
    End Function

    'Returns the items for the child plugin
    Public Function ReturnAllItems() As Object Implements PluginUIInterface.IPlugin.ReturnAllItems

        If Not oSelectThirdpartyPlugin Is Nothing AndAlso oSelectThirdpartyPlugin.IsHandleCreated AndAlso Not oSelectThirdpartyPlugin.Disposing AndAlso Not oSelectThirdpartyPlugin.IsDisposed Then
            ' This is the tree's live root collection, so changes made through it show in the
            ' tree.
            Return oSelectThirdpartyPlugin.ThirdPartyTree.Nodes
        End If
        Return Nothing

    End Function


    'Return the control of the plugin
    Public Function ReturnControlOfItems() As Object Implements PluginUIInterface.IPlugin.ReturnControlOfItems

        If Not oSelectThirdpartyPlugin Is Nothing AndAlso oSelectThirdpartyPlugin.IsHandleCreated AndAlso Not oSelectThirdpartyPlugin.Disposing AndAlso Not oSelectThirdpartyPlugin.IsDisposed Then
            Return oSelectThirdpartyPlugin.ThirdPartyTree
        End If
        Return Nothing

    End Function

    'Return the names of the forms linked to the account plugin 
    Public Function ReturnNamesOfFormsDependingHolder() As String Implements PluginUIInterface.IPlugin.ReturnNamesOfFormsDependingHolder
        Return String.Empty
    End Function

    'Return index and name of subplugin in order to create the menu of subselector 
    Public Function ReturnIndexAndDisplayNamesOfSubPlugin() As String Implements PluginUIInterface.IPlugin.ReturnIndexAndDisplayNamesOfSubPlugin
        Return String.Empty
    End Function

    'Sub selection on the label 
    Public Sub SelectSubMainPlugin(ByVal iIndexOfSubPlugin As Integer) Implements PluginUIInterface.IPlugin.SelectSubMainPlugin
        ' Nothing to do here
    End Sub

    'Return the position to affect to the plugin in all the view model
    Public Function ReturnRanking() As String Implements PluginUIInterface.IPlugin.ReturnRanking
        Return "1"
    End Function

    'Return the name of the top level plugin to show 
    Public Function ReturnPluginSelectToShow() As String Implements PluginUIInterface.IPlugin.ReturnPluginSelectToShow
        Return String.Empty
    End Function

    'Return if the plugin allow multi ticking or multi mode
    Public Function ReturnMultiModeTicking() As Boolean Implements PluginUIInterface.IPlugin.ReturnMultiModeTicking
        Return False
    End Function

    'Set the parameters to the selected plugin(s) for the auto selection
    Public Sub ApplyMultiModeTicking(ByVal oMultiOrSingleMode As Integer, ByVal oParameter As Object) Implements PluginUIInterface.IPlugin.ApplyMultiModeTicking
        ' Nothing to do here
    End Sub

    'Return the tables of data base associate to the plugin.
    Public Function ReturnTablesBddAssociated() As String Implements PluginUIInterface.IPlugin.ReturnTablesBddAssociated
        Return "TPM_R"
    End Function

    'Load Form1 
    Public Function OpenForm1(ByVal oOpeningType As Object, ByVal oHandleParent As IntPtr, ByVal Arg() As Object) As Object Implements PluginUIInterface.IPlugin.OpenForm1
        Return Nothing
    End Function

    'Load Form2
    Public Function OpenForm2(ByVal oOpeningType As Object, ByVal oHandleParent As IntPtr, ByVal Arg() As Object) As Object Implements PluginUIInterface.IPlugin.OpenForm2
        Return Nothing
    End Function

    'Load Form3
    Public Function OpenForm3(ByVal oOpeningType As Object, ByVal oHandleParent As IntPtr, ByVal Arg() As Object) As Object Implements PluginUIInterface.IPlugin.OpenForm3
        Return Nothing
    End Function

    'Change the type of cursor
    Public Sub ChangeCursor(ByVal bExistCursor As Boolean) Implements PluginUIInterface.IPlugin.ChangeCursor
        If Not oSelectThirdpartyPlugin Is Nothing AndAlso oSelectThirdpartyPlugin.IsHandleCreated AndAlso Not oSelectThirdpartyPlugin.Disposing AndAlso Not oSelectThirdpartyPlugin.IsDisposed Then
            If bExistCursor Then
                ' Hand cursor over both labels and the top panel when the host asks for one.
                ' Otherwise the default cursor.
                oSelectThirdpartyPlugin.ThirdPartyLabel.Cursor = Cursors.Hand
                oSelectThirdpartyPlugin.CheckLabel.Cursor = Cursors.Hand
                oSelectThirdpartyPlugin.SplitMain.Panel1.Cursor = Cursors.Hand
            Else
                oSelectThirdpartyPlugin.ThirdPartyLabel.Cursor = Cursors.Default
                oSelectThirdpartyPlugin.CheckLabel.Cursor = Cursors.Default
                oSelectThirdpartyPlugin.SplitMain.Panel1.Cursor = Cursors.Default
            End If
        End If
    End Sub

    Public Function ReturnValue(Optional ByVal iCase As Integer = 0, Optional ByVal Arg() As Object = Nothing) As Object Implements PluginUIInterface.IPlugin.ReturnValue
        Return Nothing
    End Function

    Public Function ReturnControl(Optional ByVal iCase As Integer = 0) As Object Implements PluginUIInterface.IPlugin.ReturnControl
        'Adapt of the text box size
        If Not oSelectThirdpartyPlugin Is Nothing AndAlso oSelectThirdpartyPlugin.IsHandleCreated AndAlso Not oSelectThirdpartyPlugin.Disposing AndAlso Not oSelectThirdpartyPlugin.IsDisposed Then
            ' The width limit is the space to the right of ThirdPartyLabel. For example, a panel
            ' 300 wide with the label 80 wide at X 10 leaves 210. The method always returns
            ' Nothing and is called for its sizing effect.
            Set_SizeControlFromText(oSelectThirdpartyPlugin.CheckLabel, oSelectThirdpartyPlugin.CheckLabel.Text, True, True, oSelectThirdpartyPlugin.SplitMain.Panel1.Width - oSelectThirdpartyPlugin.ThirdPartyLabel.Width - oSelectThirdpartyPlugin.ThirdPartyLabel.Location.X)
        End If

        Return Nothing

    End Function

    Public Function ReturnIndexOfColumnsCollectionToApply() As Integer() Implements PluginUIInterface.IPlugin.ReturnIndexOfColumnsCollectionToApply
        Return Nothing
    End Function
#End Region

End Class
