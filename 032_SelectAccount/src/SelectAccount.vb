' Connects a host application, through IPlugin, to an account tree control held in
' Principal_UC_SA, whose second tree level carries AccountHolder objects in node tags. Nearly
' every member that touches the control first checks that it exists, has a window handle and is
' not being disposed, and skips the work otherwise. Reloads, translation and ticking mode are
' marshalled onto the control's thread with Invoke and delegates the control exposes.
' ApplyParameters reads a slash-separated parameter string to set ticking mode and check states.
' ReturnCheckedItem reports checked accounts both as an array and as an encoded id list. Most
' remaining members return fixed values or do nothing.
#Region "Imports"
Imports System.Windows.Forms
Imports System.Text
Imports GesFineBdd
Imports GesFineBdd.BddMod
Imports GesFineMsg.MsgMod
Imports GesFineClass
Imports GesFineClass.ClassMod
Imports PluginUIInterface
#End Region

''' <summary>Classe principal du plugin "selectAccount".</summary>
Public Class PluginClass
    Implements IPlugin

    ''' <summary>
    ''' Builds the form's controls; ReturnPlugin later hands this same instance to the host as its
    ''' form.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        Me.InitializeComponent()
    End Sub

    Public Function ReturnPlugin() As System.Windows.Forms.Form Implements PluginUIInterface.IPlugin.ReturnPlugin
        Return Me
    End Function
	''' <summary>
	''' The guard skips the reload when the control was never shown or is being torn down, since
	''' Invoke needs a created handle; Invoke blocks until the reload delegate has run on the
	''' control's thread.
	''' </summary>
	Public Sub LoadDataAll(ByVal oRefreshType As Integer) Implements PluginUIInterface.IPlugin.LoadDataAll
		If Not Principal_UC_SA Is Nothing AndAlso Principal_UC_SA.IsHandleCreated AndAlso Not Principal_UC_SA.Disposing AndAlso Not Principal_UC_SA.IsDisposed Then
            Principal_UC_SA.Invoke(Principal_UC_SA.LoadSelectAccountDelegate)
        End If
    End Sub
	''' <summary>
	''' Performs the same reload as LoadDataAll; the refresh type is not used.
	''' </summary>
	Public Sub LoadData1(ByVal oRefreshType As Integer) Implements PluginUIInterface.IPlugin.LoadData1
		If Not Principal_UC_SA Is Nothing AndAlso Principal_UC_SA.IsHandleCreated AndAlso Not Principal_UC_SA.Disposing AndAlso Not Principal_UC_SA.IsDisposed Then
            Principal_UC_SA.Invoke(Principal_UC_SA.LoadSelectAccountDelegate)
        End If
    End Sub
	Public Sub LoadData2(ByVal oRefreshType As Integer) Implements PluginUIInterface.IPlugin.LoadData2
        If Not Principal_UC_SA Is Nothing AndAlso Principal_UC_SA.IsHandleCreated AndAlso Not Principal_UC_SA.Disposing AndAlso Not Principal_UC_SA.IsDisposed Then
            Principal_UC_SA.Invoke(Principal_UC_SA.LoadSelectAccountDelegate)
        End If
    End Sub
	''' <summary>
	''' Intentionally empty, like ReloadDateToday below.
	''' </summary>
	Public Sub LoadDataNo(ByVal oRefreshType As Integer) Implements PluginUIInterface.IPlugin.LoadDataNo
    End Sub

    ''' <summary>
    ''' Translation runs before presentation, and each delegate receives the control itself as its
    ''' argument.
    ''' </summary>
    Public Sub ReloadUserInterface() Implements PluginUIInterface.IPlugin.ReloadUserInterface
        If Not Principal_UC_SA Is Nothing AndAlso Principal_UC_SA.IsHandleCreated AndAlso Not Principal_UC_SA.Disposing AndAlso Not Principal_UC_SA.IsDisposed Then
            Principal_UC_SA.Invoke(Principal_UC_SA.Translate_F_AMDelegate, Principal_UC_SA)
            Principal_UC_SA.Invoke(Principal_UC_SA.Presentation_F_AMDelegate, Principal_UC_SA)
        End If
    End Sub
    Public Sub ReloadDateToday() Implements PluginUIInterface.IPlugin.ReloadDateToday
    End Sub

	''' <summary>
	''' SelectAccountNoCheck is called directly rather than through Invoke, so it runs on the
	''' calling thread.
	''' </summary>
	Public Sub ResetData() Implements PluginUIInterface.IPlugin.ResetData
		If Not Principal_UC_SA Is Nothing AndAlso Principal_UC_SA.IsHandleCreated AndAlso Not Principal_UC_SA.Disposing AndAlso Not Principal_UC_SA.IsDisposed Then
            Principal_UC_SA.SelectAccountNoCheck()
        End If
    End Sub
    ''' <summary>
    ''' Expects "x|modeMarker/idList|stateMarker": the part before the slash picks the ticking mode
    ''' and the optional part after it sets check states. Nothing happens for Nothing or an empty
    ''' string.
    ''' </summary>
    Public Sub ApplyParameters(ByVal stParameters As String) Implements PluginUIInterface.IPlugin.ApplyParameters
        If Not Principal_UC_SA Is Nothing AndAlso Principal_UC_SA.IsHandleCreated AndAlso Not Principal_UC_SA.Disposing AndAlso Not Principal_UC_SA.IsDisposed Then
            If stParameters <> Nothing AndAlso stParameters <> String.Empty Then
                Dim oStrTemp() As String = stParameters.Split("/"c)
                Dim oStrTemp2() As String = oStrTemp(0).Trim.Split("|"c)
                Dim oMultiOrSingleMode As MultiOrSingleMode
                ' Multi is chosen when there is no "|" in the first part or when its second piece
                ' is the multi marker. OrElse short-circuits, so index 1 is read only when it
                ' exists. Any other text selects Single.
                If oStrTemp2.Length = 1 OrElse oStrTemp2(1) = "comGESFINEuiSELECTAccountMultiModeSelectedAccounts" Then
                    oMultiOrSingleMode = MultiOrSingleMode.Multi
                Else
                    oMultiOrSingleMode = MultiOrSingleMode.Single
                End If
                ' The mode is applied before any node is ticked, so the check changes below happen
                ' under the new mode.
                Principal_UC_SA.Invoke(Principal_UC_SA.SelectAccountModeTickingDelegate, oMultiOrSingleMode)
                If oStrTemp.Length > 1 Then
                    Dim oStrTemp3() As String = oStrTemp(1).Split("|"c)
                    If oStrTemp3.Length > 1 Then
                        Dim oAccount As AccountHolder
                        Dim bListsJoined As Boolean
                        ' Only second-level nodes are visited, because those are the ones whose
                        ' tags hold accounts.
                        For Each oNode As TreeNode In Principal_UC_SA.TV_A.Nodes
                            For Each oChildNode As TreeNode In oNode.Nodes
                                oAccount = oChildNode.Tag
                                bListsJoined = BddMod.Ctrl_IfListsJoined(oAccount.iIdAccount.ToString, oStrTemp3(0), String.Empty)
                                ' AndAlso binds tighter than OrElse, so a node is checked when
                                ' (joined and marker is CheckedTheseAccounts) or (not joined and
                                ' marker is UnCheckedTheseAccounts). Any other marker therefore
                                ' unchecks every node. Example: with marker
                                ' UnCheckedTheseAccounts, an account whose id is not joined to the
                                ' list gets checked.
                                If bListsJoined AndAlso oStrTemp3(1) = "comGESFINEuiSELECTAccountCheckedTheseAccounts" OrElse Not bListsJoined AndAlso oStrTemp3(1) = "comGESFINEuiSELECTAccountUnCheckedTheseAccounts" Then
                                    If Not oChildNode.Checked Then oChildNode.Checked = True
                                    ' In Single mode each node that gets ticked is scrolled into
                                    ' view.
                                    If oMultiOrSingleMode = MultiOrSingleMode.Single Then
                                        oChildNode.EnsureVisible()
                                    End If
                                Else
                                    If oChildNode.Checked Then oChildNode.Checked = False
                                End If
                            Next
                        Next
                    End If
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' No selection parameters are produced, and nothing is saved per sub-plugin;
    ''' DefineParametersSaved below ignores its input.
    ''' </summary>
    Public Function ReturnParametersSelected() As String Implements PluginUIInterface.IPlugin.ReturnParametersSelected
        Return String.Empty
    End Function
    Public Function ReturnParametersSaved(ByVal iIndexOfSubPlugin As Integer) As String Implements PluginUIInterface.IPlugin.ReturnParametersSaved
        Return String.Empty
    End Function

    Public Sub DefineParametersSaved(ByVal iIndexOfSubPlugin As Integer, ByVal stParameters As String) Implements PluginUIInterface.IPlugin.DefineParametersSaved
    End Sub

    ''' <summary>
    ''' Returns the selected account only when a second-level node is selected; a first-level group
    ''' node or no selection gives Nothing.
    ''' </summary>
    Public Function ReturnSelectedItem() As Object Implements PluginUIInterface.IPlugin.ReturnSelectedItem
        If Not Principal_UC_SA Is Nothing AndAlso Principal_UC_SA.IsHandleCreated AndAlso Not Principal_UC_SA.Disposing AndAlso Not Principal_UC_SA.IsDisposed Then
            If Principal_UC_SA.TV_A.SelectedNode IsNot Nothing AndAlso Principal_UC_SA.TV_A.SelectedNode.Level = 1 Then
                Return CType(Principal_UC_SA.TV_A.SelectedNode.Tag, AccountHolder)
            Else
                Return Nothing
            End If
        End If
        Return Nothing
    End Function
    ''' <summary>
    ''' Returns the checked AccountHolder array and, by reference, a compact text of the check state
    ''' that lists whichever side is smaller.
    ''' </summary>
    Public Function ReturnCheckedItem(ByRef stReturnDataInLevelChecked As String) As Object Implements PluginUIInterface.IPlugin.ReturnCheckedItem
        Try
            stReturnDataInLevelChecked = String.Empty
            If Not Principal_UC_SA Is Nothing AndAlso Principal_UC_SA.IsHandleCreated AndAlso Not Principal_UC_SA.Disposing AndAlso Not Principal_UC_SA.IsDisposed Then
                Dim oAccount_Array() As AccountHolder = Nothing
                Dim iStrBuildChecked As New StringBuilder
                Dim iStrBuildUnChecked As New StringBuilder
                Dim iIndexCheck, iCountChecked, iCountUnChecked As Integer
                iIndexCheck = -1
                For Each oNode As TreeNode In Principal_UC_SA.TV_A.Nodes
                    For Each oChildNode As TreeNode In oNode.Nodes
                        If oChildNode.Checked Then
                            iIndexCheck = iIndexCheck + 1
                            ' The array grows by one per checked node, so it stays Nothing when
                            ' nothing is checked.
                            ReDim Preserve oAccount_Array(iIndexCheck)
                            oAccount_Array(iIndexCheck) = CType(oChildNode.Tag, AccountHolder)
                            ' Each id is prefixed with "|", and the leading one is stripped later
                            ' with Substring(1).
                            iStrBuildChecked.Append("|" & CType(oChildNode.Tag, AccountHolder).iIdAccount.ToString)
                            iCountChecked += 1
                        Else
                            iStrBuildUnChecked.Append("|" & CType(oChildNode.Tag, AccountHolder).iIdAccount.ToString)
                            iCountUnChecked += 1
                        End If
                    Next
                Next
                ' With no account nodes the out string stays empty.
                If iCountChecked + iCountUnChecked > 0 Then
                    ' VB "/" divides as floating point. For example, 3 unchecked of 20 is 15%,
                    ' below 25, so the unchecked ids are sent. 5 of 20 is 25%, not below, so the
                    ' checked ids are sent. When every account is checked, CheckedAllAccounts is
                    ' sent; when none is checked and the list falls to the checked side,
                    ' UnCheckedAllAccounts is sent.
                    If iCountUnChecked / (iCountChecked + iCountUnChecked) * 100 < 25 Then
                        If iCountUnChecked > 0 Then
                            stReturnDataInLevelChecked = iStrBuildUnChecked.ToString.Substring(1) & "/comGESFINEuiSELECTAccountUnCheckedTheseAccounts"
                        Else
                            stReturnDataInLevelChecked = "comGESFINEuiSELECTAccountCheckedAllAccounts"
                        End If
                    Else
                        If iCountChecked > 0 Then
                            stReturnDataInLevelChecked = iStrBuildChecked.ToString.Substring(1) & "/comGESFINEuiSELECTAccountCheckedTheseAccounts"
                        Else
                            stReturnDataInLevelChecked = "comGESFINEuiSELECTAccountUnCheckedAllAccounts"
                        End If
                    End If
                End If
                Return oAccount_Array
            Else
                Return Nothing
            End If
        Catch ex As Exception
            Return Nothing
        End Try
    End Function
    ''' <summary>
    ''' Returns the tree's live node collection, not a copy made here.
    ''' </summary>
    Public Function ReturnAllItems() As Object Implements PluginUIInterface.IPlugin.ReturnAllItems
        If Not Principal_UC_SA Is Nothing AndAlso Principal_UC_SA.IsHandleCreated AndAlso Not Principal_UC_SA.Disposing AndAlso Not Principal_UC_SA.IsDisposed Then
            Return Principal_UC_SA.TV_A.Nodes
        Else
            Return Nothing
        End If
    End Function
    Public Function ReturnControlOfItems() As Object Implements PluginUIInterface.IPlugin.ReturnControlOfItems
        If Not Principal_UC_SA Is Nothing AndAlso Principal_UC_SA.IsHandleCreated AndAlso Not Principal_UC_SA.Disposing AndAlso Not Principal_UC_SA.IsDisposed Then
            Return Principal_UC_SA.TV_A
        Else
            Return Nothing
        End If
	End Function
	''' <summary>
	''' These fixed strings are answers the host reads about this plugin: the dependent form name
	''' and an empty sub-plugin list.
	''' </summary>
	Public Function ReturnNamesOfFormsDependingHolder() As String Implements PluginUIInterface.IPlugin.ReturnNamesOfFormsDependingHolder
		Return "GesFineSummaryAccount"
	End Function
	Public Function ReturnIndexAndDisplayNamesOfSubPlugin() As String Implements PluginUIInterface.IPlugin.ReturnIndexAndDisplayNamesOfSubPlugin
		Return String.Empty
	End Function
	Public Sub SelectSubMainPlugin(ByVal iIndexOfSubPlugin As Integer) Implements PluginUIInterface.IPlugin.SelectSubMainPlugin
	End Sub
    ''' <summary>
    ''' Reports a fixed ranking value and no plugin to show; multi-mode ticking is reported as
    ''' available.
    ''' </summary>
    Public Function ReturnRanking() As String Implements PluginUIInterface.IPlugin.ReturnRanking
        Return "FIXE"
    End Function
    Public Function ReturnPluginSelectToShow() As String Implements PluginUIInterface.IPlugin.ReturnPluginSelectToShow
        Return String.Empty
    End Function
    Public Function ReturnMultiModeTicking() As Boolean Implements PluginUIInterface.IPlugin.ReturnMultiModeTicking
        Return True
    End Function
    ''' <summary>
    ''' The integer mode is passed straight to the ticking delegate; oParameter is not used.
    ''' </summary>
    Public Sub ApplyMultiModeTicking(ByVal oMultiOrSingleMode As Integer, ByVal oParameter As Object) Implements PluginUIInterface.IPlugin.ApplyMultiModeTicking
        If Not Principal_UC_SA Is Nothing AndAlso Principal_UC_SA.IsHandleCreated AndAlso Not Principal_UC_SA.Disposing AndAlso Not Principal_UC_SA.IsDisposed Then
            Principal_UC_SA.Invoke(Principal_UC_SA.SelectAccountModeTickingDelegate, oMultiOrSingleMode)
        End If
    End Sub
    ''' <summary>
    ''' Associated database tables, separated by semicolons.
    ''' </summary>
    Public Function ReturnTablesBddAssociated() As String Implements PluginUIInterface.IPlugin.ReturnTablesBddAssociated
        Return "ACCOUNT;REGISTER"
    End Function
    ''' <summary>
    ''' Opens the account form for adding or modifying an account against the shared tree control;
    ''' other opening types create the form without calling either method. It always returns
    ''' Nothing.
    ''' </summary>
    Public Function OpenForm1(ByVal oOpeningType As Object, ByVal oHandleParent As IntPtr, ByVal Arg() As Object) As Object Implements PluginUIInterface.IPlugin.OpenForm1
        Dim oF_SA As SelectAccountForm
        Try
            oF_SA = New SelectAccountForm
            oF_SA.eFormType = oOpeningType
            oF_SA.oHandleParent = oHandleParent
            Select Case oF_SA.eFormType
                Case FormType.Add
                    oF_SA.Add(Principal_UC_SA)
                Case FormType.Modification
                    ' Modification needs exactly two arguments, the AccountHolder and a Boolean;
                    ' with any other count the form is created but Modify is not called.
                    If Arg.Length = 2 Then
                        oF_SA.Modify(Principal_UC_SA, CType(Arg(0), AccountHolder), CBool(Arg(1)))
                    End If
            End Select
            Return Nothing
        Catch ex As Exception
            ' Errors are shown to the user with message and stack trace instead of propagating to
            ' the host.
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, ClassMod.GetMessage("ID_1814044400"), MessageBoxButtons.OK, MessageBoxIcon.None)
            Return Nothing
        End Try
    End Function
    ''' <summary>
    ''' OpenForm2 and OpenForm3 open nothing.
    ''' </summary>
    Public Function OpenForm2(ByVal oOpeningType As Object, ByVal oHandleParent As IntPtr, ByVal Arg() As Object) As Object Implements PluginUIInterface.IPlugin.OpenForm2
        Return Nothing
    End Function
    Public Function OpenForm3(ByVal oOpeningType As Object, ByVal oHandleParent As IntPtr, ByVal Arg() As Object) As Object Implements PluginUIInterface.IPlugin.OpenForm3
        Return Nothing
	End Function
	''' <summary>
	''' Switches the two labels and the left panel between the hand cursor and the default cursor.
	''' </summary>
	Public Sub ChangeCursor(ByVal bExistCursor As Boolean) Implements PluginUIInterface.IPlugin.ChangeCursor
		If Not Principal_UC_SA Is Nothing AndAlso Principal_UC_SA.IsHandleCreated AndAlso Not Principal_UC_SA.Disposing AndAlso Not Principal_UC_SA.IsDisposed Then
            If bExistCursor Then
                Principal_UC_SA.L_A.Cursor = Windows.Forms.Cursors.Hand
                Principal_UC_SA.L_Check.Cursor = Windows.Forms.Cursors.Hand
                Principal_UC_SA.Split_SelectAccount.Panel1.Cursor = Windows.Forms.Cursors.Hand
            Else
                Principal_UC_SA.L_A.Cursor = Windows.Forms.Cursors.Default
                Principal_UC_SA.L_Check.Cursor = Windows.Forms.Cursors.Default
                Principal_UC_SA.Split_SelectAccount.Panel1.Cursor = Windows.Forms.Cursors.Default
		    End If
		End If
    End Sub
    Public Function ReturnValue(Optional ByVal iCase As Integer = 0, Optional ByVal Arg() As Object = Nothing) As Object Implements PluginUIInterface.IPlugin.ReturnValue
		Return Nothing
    End Function
    Public Function ReturnControl(Optional ByVal iCase As Integer = 0) As Object Implements PluginUIInterface.IPlugin.ReturnControl
        If Not Principal_UC_SA Is Nothing AndAlso Principal_UC_SA.IsHandleCreated AndAlso Not Principal_UC_SA.Disposing AndAlso Not Principal_UC_SA.IsDisposed Then
            ' The label is sized from its text within the space right of L_A. For example, a
            ' 300-pixel panel with L_A 80 wide at X = 10 leaves 210 pixels.
            BddMod.Set_SizeControlFromText(Principal_UC_SA.L_Check, Principal_UC_SA.L_Check.Text, True, True, Principal_UC_SA.Split_SelectAccount.Panel1.Width - Principal_UC_SA.L_A.Width - Principal_UC_SA.L_A.Location.X)
		End If
        Return Nothing
    End Function
    Public Function ReturnIndexOfColumnsCollectionToApply() As Integer() Implements PluginUIInterface.IPlugin.ReturnIndexOfColumnsCollectionToApply
        Return Nothing
    End Function
End Class
''' <summary>
''' Exposes three AccountSetting values through shared read-only accessors: whether archived
''' accounts are displayed, the maximum number of decimals and the displayed number of decimals.
''' </summary>
Public Class SetGetSetting
    Public Shared Function Get_DisplayArchivedAccount() As Boolean
        Return AccountSetting.DisplayArchivedAccount
    End Function
    Public Shared Function Get_A_NbDecimalMax() As Integer
        Return AccountSetting.A_NbDecimalMax
    End Function
    Public Shared Function Get_A_NbDecimalDisplay() As Integer
        Return AccountSetting.A_NbDecimalDisplay
    End Function
End Class
