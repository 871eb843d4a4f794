' Adapts the c_Select_Holder window to the host's IPlugin interface, so the host can refresh it,
' query its holder tree view, change its cursors and open the add or modify dialog. OpenForm1
' passes c_Select_Holder on without checking it. Every other member that uses it first checks that
' it exists, has a window handle and is neither disposing nor disposed, and otherwise does nothing
' or returns Nothing. Refresh requests go to the window's thread through Invoke, while the query
' members read the tree view directly on the calling thread. The descriptive members return fixed
' pipe-terminated strings.
Imports GesFineBdd.BddMod
Imports PluginUIInterface

Public Class PluginClass
    Implements IPlugin

    ''' <summary>
    ''' InitializeComponent builds the form's controls, so it must run before the host gets this
    ''' instance through ReturnPlugin.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Returns this instance, so the plugin object itself is the form the host receives.
    ''' </summary>
    Public Function ReturnPlugin() As System.Windows.Forms.Form Implements PluginUIInterface.IPlugin.ReturnPlugin
        Return Me
    End Function

    ''' <summary>
    ''' LoadDataAll, LoadData1 and LoadData2 all run the same LoadSelectHolderDelegate and ignore
    ''' oRefreshType. Invoke runs the delegate synchronously on the thread that owns the window. It
    ''' throws when no handle exists, which is why IsHandleCreated is checked first.
    ''' </summary>
    Public Sub LoadDataAll(ByVal oRefreshType As Integer) Implements PluginUIInterface.IPlugin.LoadDataAll
        If Not c_Select_Holder Is Nothing Then
            If c_Select_Holder.IsHandleCreated AndAlso Not c_Select_Holder.Disposing AndAlso Not c_Select_Holder.IsDisposed Then
                c_Select_Holder.Invoke(c_Select_Holder.LoadSelectHolderDelegate)
            End If
        End If
    End Sub

    Public Sub LoadData1(ByVal oRefreshType As Integer) Implements PluginUIInterface.IPlugin.LoadData1
        If Not c_Select_Holder Is Nothing Then
            If c_Select_Holder.IsHandleCreated AndAlso Not c_Select_Holder.Disposing AndAlso Not c_Select_Holder.IsDisposed Then
                c_Select_Holder.Invoke(c_Select_Holder.LoadSelectHolderDelegate)
            End If
        End If
    End Sub

    Public Sub LoadData2(ByVal oRefreshType As Integer) Implements PluginUIInterface.IPlugin.LoadData2
        If Not c_Select_Holder Is Nothing Then
            If c_Select_Holder.IsHandleCreated AndAlso Not c_Select_Holder.Disposing AndAlso Not c_Select_Holder.IsDisposed Then
                c_Select_Holder.Invoke(c_Select_Holder.LoadSelectHolderDelegate)
            End If
        End If
    End Sub

    Public Sub LoadDataNo(ByVal oRefreshType As Integer) Implements PluginUIInterface.IPlugin.LoadDataNo

    End Sub

    Public Sub ReloadUserInterface() Implements PluginUIInterface.IPlugin.ReloadUserInterface
        If Not c_Select_Holder Is Nothing Then
            If c_Select_Holder.IsHandleCreated AndAlso Not c_Select_Holder.Disposing AndAlso Not c_Select_Holder.IsDisposed Then
                ' The translate delegate runs before the presentation delegate, and each receives
                ' the window itself as its single argument. The caller blocks until both have
                ' finished.
                c_Select_Holder.Invoke(c_Select_Holder.Translate_F_HMDelegate, c_Select_Holder)
                c_Select_Holder.Invoke(c_Select_Holder.Presentation_F_HMDelegate, c_Select_Holder)
            End If
        End If
    End Sub

    Public Sub ReloadDateToday() Implements PluginUIInterface.IPlugin.ReloadDateToday
    End Sub

    Public Sub ResetData() Implements PluginUIInterface.IPlugin.ResetData
        If Not c_Select_Holder Is Nothing Then
            If c_Select_Holder.IsHandleCreated AndAlso Not c_Select_Holder.Disposing AndAlso Not c_Select_Holder.IsDisposed Then
                ' Unlike the load members, this calls Reset_DefaultHolder directly rather than
                ' through Invoke, so it runs on the caller's thread.
                c_Select_Holder.Reset_DefaultHolder()
            End If
        End If
    End Sub

    Public Sub ApplyParameters(ByVal stParameters As String) Implements PluginUIInterface.IPlugin.ApplyParameters
    End Sub

    Public Function ReturnParametersSelected() As String Implements PluginUIInterface.IPlugin.ReturnParametersSelected
        Return String.Empty
    End Function

    Public Function ReturnParametersSaved(ByVal iIndexOfSubPlugin As Integer) As String Implements PluginUIInterface.IPlugin.ReturnParametersSaved
        Return String.Empty
    End Function

    Public Sub DefineParametersSaved(ByVal iIndexOfSubPlugin As Integer, ByVal stParameters As String) Implements PluginUIInterface.IPlugin.DefineParametersSaved
    End Sub

    Public Function ReturnSelectedItem() As Object Implements PluginUIInterface.IPlugin.ReturnSelectedItem
        Dim oHolder As Holder
        If Not c_Select_Holder Is Nothing Then
            If c_Select_Holder.IsHandleCreated AndAlso Not c_Select_Holder.Disposing AndAlso Not c_Select_Holder.IsDisposed Then
                ' The Tag is read only when a node is selected, so with no selection the result is
                ' Nothing.
                Dim oTagSelect As Object = If(c_Select_Holder.GetHolderTreeView().SelectedNode Is Nothing, Nothing, c_Select_Holder.GetHolderTreeView().SelectedNode.Tag)
                If oTagSelect Is Nothing Then
                    oHolder = Nothing
                Else
                    ' This is an implicit conversion from Object, so a Tag of any type other than
                    ' Holder raises an InvalidCastException here.
                    oHolder = oTagSelect
                End If
                Return oHolder
            End If
        End If
        Return Nothing
    End Function

    Public Function ReturnCheckedItem(ByRef stReturnDataInLevelChecked As String) As Object Implements PluginUIInterface.IPlugin.ReturnCheckedItem
        ' The ByRef output is cleared first, so every path that returns Nothing leaves it empty.
        stReturnDataInLevelChecked = String.Empty
        Dim oHolder_, oHolder As Holder
        If Not c_Select_Holder Is Nothing Then
            If c_Select_Holder.IsHandleCreated AndAlso Not c_Select_Holder.Disposing AndAlso Not c_Select_Holder.IsDisposed Then
                Dim obj As Object = Get_TagCheckedFromTreeview(c_Select_Holder.GetHolderTreeView())
                If obj Is Nothing Then
                    oHolder_ = oHolder
                Else
                    oHolder_ = obj
                End If
                oHolder = oHolder_
                ' Only a positive id counts as a checked holder. The output then carries the id
                ' followed by a tab, so id 42 gives the text 42 and a tab character, and the
                ' holder is returned.
                If oHolder.iIdHolder > 0 Then
                    stReturnDataInLevelChecked = oHolder.iIdHolder & vbTab
                    Return oHolder
                End If
            End If
        End If
        Return Nothing
    End Function

    Public Function ReturnAllItems() As Object Implements PluginUIInterface.IPlugin.ReturnAllItems
        If Not c_Select_Holder Is Nothing Then
            If c_Select_Holder.IsHandleCreated AndAlso Not c_Select_Holder.Disposing AndAlso Not c_Select_Holder.IsDisposed Then
                ' This returns the tree's own node collection rather than a copy, so the caller
                ' sees the live nodes and can change them.
                Dim oAllNodes As TreeNodeCollection = c_Select_Holder.GetHolderTreeView().Nodes
                Return oAllNodes
            End If
        End If
        Return Nothing
    End Function

    Public Function ReturnControlOfItems() As Object Implements PluginUIInterface.IPlugin.ReturnControlOfItems
        If Not c_Select_Holder Is Nothing Then
            If c_Select_Holder.IsHandleCreated AndAlso Not c_Select_Holder.Disposing AndAlso Not c_Select_Holder.IsDisposed Then
                ' Hands out the TreeView control itself, the same tree that ReturnSelectedItem,
                ' ReturnCheckedItem and ReturnAllItems read.
                Dim oControl As TreeView = c_Select_Holder.GetHolderTreeView()
                Return oControl
            End If
        End If
        Return Nothing
    End Function

    Public Function ReturnNamesOfFormsDependingHolder() As String Implements PluginUIInterface.IPlugin.ReturnNamesOfFormsDependingHolder
        ' Names are separated by pipes and end with a trailing pipe, so String.Split on the pipe
        ' yields an empty last element. ReturnRanking and ReturnTablesBddAssociated use the same
        ' format.
        Return "F_PersonalInformation|F_ContactInformation|F_SettingHolder|F_HM_HMD_Antecedants_AntecedantsManagement|"
    End Function

    Public Function ReturnIndexAndDisplayNamesOfSubPlugin() As String Implements PluginUIInterface.IPlugin.ReturnIndexAndDisplayNamesOfSubPlugin
        Return String.Empty
    End Function
    Public Sub SelectSubMainPlugin(ByVal iIndexOfSubPlugin As Integer) Implements PluginUIInterface.IPlugin.SelectSubMainPlugin
    End Sub
    Public Function ReturnRanking() As String Implements PluginUIInterface.IPlugin.ReturnRanking
        Return "2001|"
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
        Return "D_HM_HMD_HolderDetails|"
    End Function

    Public Function OpenForm1(ByVal oOpeningType As Object, ByVal oHandleParent As IntPtr, ByVal Arg() As Object) As Object Implements PluginUIInterface.IPlugin.OpenForm1
        Try
            ' Each call builds a new HolderSelectForm and gives it the opening type and parent
            ' handle before the Select Case reads eFormType back.
            Dim oHolder As New HolderSelectForm
            oHolder.eFormType = oOpeningType
            oHolder.oHandleParent = oHandleParent
            ' Only Add and Modify are handled, and any other opening type does nothing further.
            ' Every path returns Nothing, so the caller cannot tell from the result whether the
            ' dialog ran.
            Select Case oHolder.eFormType
                Case FormType.Add
                    oHolder.Add(c_Select_Holder)
                Case FormType.Modify
                    oHolder.Modify(c_Select_Holder)
            End Select

            Return Nothing

        Catch ex As Exception
            ' An exception from creating or driving the form is shown with its message and stack
            ' trace, and then Nothing is returned, just as on success.
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "D_HM_HMD_HolderDetails|", MessageBoxButtons.OK, MessageBoxIcon.None)
            Return Nothing
        End Try
    End Function

    Public Function OpenForm2(ByVal oOpeningType As Object, ByVal oHandleParent As IntPtr, ByVal Arg() As Object) As Object Implements PluginUIInterface.IPlugin.OpenForm2
        Return Nothing
    End Function

    Public Function OpenForm3(ByVal oOpeningType As Object, ByVal oHandleParent As IntPtr, ByVal Arg() As Object) As Object Implements PluginUIInterface.IPlugin.OpenForm3
        Return Nothing
    End Function

    Public Sub ChangeCursor(ByVal bExistCursor As Boolean) Implements PluginUIInterface.IPlugin.ChangeCursor
        If Not c_Select_Holder Is Nothing Then
            If c_Select_Holder.IsHandleCreated AndAlso Not c_Select_Holder.Disposing AndAlso Not c_Select_Holder.IsDisposed Then
                ' The title label, the search box and Panel1 switch together between the hand
                ' cursor and the default cursor, so all three always show the same one.
                If bExistCursor Then
                    c_Select_Holder.GetTitleLabel().Cursor = Cursors.Hand
                    c_Select_Holder.GetSearchTextBox().Cursor = Cursors.Hand
                    c_Select_Holder.GetHolderSplitContainer().Panel1.Cursor = Cursors.Hand
                Else
                    c_Select_Holder.GetTitleLabel().Cursor = Cursors.Default
                    c_Select_Holder.GetSearchTextBox().Cursor = Cursors.Default
                    c_Select_Holder.GetHolderSplitContainer().Panel1.Cursor = Cursors.Default
                End If
            End If
        End If
    End Sub

    Public Function ReturnValue(Optional ByVal iCase As Integer = 0, Optional ByVal Arg() As Object = Nothing) As Object Implements PluginUIInterface.IPlugin.ReturnValue
        Return Nothing
    End Function

    Public Function ReturnControl(Optional ByVal iCase As Integer = 0) As Object Implements PluginUIInterface.IPlugin.ReturnControl
        If Not c_Select_Holder Is Nothing Then
            If c_Select_Holder.IsHandleCreated AndAlso Not c_Select_Holder.Disposing AndAlso Not c_Select_Holder.IsDisposed Then
                ' The last argument is the width left in Panel1 after the title label. For
                ' example, a Panel1 width of 400 and a label at X 10 with width 120 give 400 - 120
                ' - 10 = 270. The method returns Nothing whether or not the resize ran.
                Set_SizeControlFromText(c_Select_Holder.GetSearchTextBox(), c_Select_Holder.GetSearchTextBox().Text, True, True, c_Select_Holder.GetHolderSplitContainer().Panel1.Width - c_Select_Holder.GetTitleLabel().Width - c_Select_Holder.GetTitleLabel().Location.X)
            End If
        End If
        Return Nothing
    End Function


    Public Function ReturnIndexOfColumnsCollectionToApply() As Integer() Implements PluginUIInterface.IPlugin.ReturnIndexOfColumnsCollectionToApply
        Return Nothing
    End Function

End Class
