''' <summary>
''' The plug-in class of a dashboard tile (002, 003, 004, 006, 007), in the shape of 005_DashboardEventNote's
''' PluginClass: a borderless, non-top-level form that holds the tile form docked and is returned by ReturnPlugin, so
''' the host can put it in a dashboard column (a FlowLayoutPanel of the main window). Each part's PluginClass names its
''' tile form, the delegates that load and translate it, and the head that shows the move cursor.
''' </summary>
Public MustInherit Class DashboardTilePlugin
    Inherits Form
    Implements PluginUIInterface.IPlugin

    Protected ReadOnly oTile As Form

    Protected Sub New(ByVal oTileForm As Form)
        MyBase.New()
        oTile = oTileForm
        SuspendLayout()
        oTile.TopLevel = False
        oTile.FormBorderStyle = FormBorderStyle.None
        Controls.Add(oTile)
        oTile.Dock = DockStyle.Fill
        ResumeLayout(False)
        PrepareTile()
        oTile.Show()
        FormBorderStyle = FormBorderStyle.None
        ControlBox = False
        ShowInTaskbar = False
        TopLevel = False
        Visible = True
    End Sub

    ''' <summary>Wires the tile's handlers, then translates and presents it.</summary>
    Protected MustOverride Sub PrepareTile()

    ''' <summary>The tile's delegate that loads its data.</summary>
    Protected MustOverride Function LoadDelegate() As [Delegate]

    ''' <summary>The tile's translate and presentation delegates, each called with the tile.</summary>
    Protected MustOverride Function UserInterfaceDelegates() As [Delegate]()

    ''' <summary>The tile's head, which shows the move cursor in the dashboard's edit mode.</summary>
    Protected MustOverride Function HeadPanel() As Control

    ''' <summary>Runs oDelegate on the tile's thread, only while the tile has a live handle.</summary>
    Protected Sub InvokeTile(ByVal oDelegate As [Delegate], ParamArray aoArgs() As Object)
        If Not oTile Is Nothing AndAlso oTile.IsHandleCreated AndAlso Not oTile.Disposing AndAlso Not oTile.IsDisposed Then
            oTile.Invoke(oDelegate, aoArgs)
        End If
    End Sub

    Public Function ReturnPlugin() As System.Windows.Forms.Form Implements PluginUIInterface.IPlugin.ReturnPlugin
        Return Me
    End Function

    Public Sub LoadDataAll(oRefreshType As Integer) Implements PluginUIInterface.IPlugin.LoadDataAll
        InvokeTile(LoadDelegate())
    End Sub

    Public Sub LoadData1(oRefreshType As Integer) Implements PluginUIInterface.IPlugin.LoadData1
        LoadDataAll(oRefreshType)
    End Sub

    Public Sub LoadData2(oRefreshType As Integer) Implements PluginUIInterface.IPlugin.LoadData2
        LoadDataAll(oRefreshType)
    End Sub

    Public Sub LoadDataNo(oRefreshType As Integer) Implements PluginUIInterface.IPlugin.LoadDataNo
    End Sub

    Public Sub ReloadUserInterface() Implements PluginUIInterface.IPlugin.ReloadUserInterface
        For Each oDelegate As [Delegate] In UserInterfaceDelegates()
            InvokeTile(oDelegate, oTile)
        Next
    End Sub

    Public Overridable Sub ReloadDateToday() Implements PluginUIInterface.IPlugin.ReloadDateToday
    End Sub

    Public Sub ResetData() Implements PluginUIInterface.IPlugin.ResetData
    End Sub

    Public Sub ApplyParameters(stParameters As String) Implements PluginUIInterface.IPlugin.ApplyParameters
    End Sub

    Public Function ReturnParametersSelected() As String Implements PluginUIInterface.IPlugin.ReturnParametersSelected
        Return String.Empty
    End Function

    Public Function ReturnParametersSaved(iIndexOfSubPlugin As Integer) As String Implements PluginUIInterface.IPlugin.ReturnParametersSaved
        Return String.Empty
    End Function

    Public Sub DefineParametersSaved(iIndexOfSubPlugin As Integer, stParameters As String) Implements PluginUIInterface.IPlugin.DefineParametersSaved
    End Sub

    Public Function ReturnSelectedItem() As Object Implements PluginUIInterface.IPlugin.ReturnSelectedItem
        Return Nothing
    End Function

    Public Function ReturnCheckedItem(ByRef stReturnDataInLevelChecked As String) As Object Implements PluginUIInterface.IPlugin.ReturnCheckedItem
        Return Nothing
    End Function

    Public Function ReturnAllItems() As Object Implements PluginUIInterface.IPlugin.ReturnAllItems
        Return Nothing
    End Function

    Public Function ReturnControlOfItems() As Object Implements PluginUIInterface.IPlugin.ReturnControlOfItems
        Return Nothing
    End Function

    Public Function ReturnNamesOfFormsDependingHolder() As String Implements PluginUIInterface.IPlugin.ReturnNamesOfFormsDependingHolder
        Return String.Empty
    End Function

    Public Function ReturnIndexAndDisplayNamesOfSubPlugin() As String Implements PluginUIInterface.IPlugin.ReturnIndexAndDisplayNamesOfSubPlugin
        Return String.Empty
    End Function

    Public Sub SelectSubMainPlugin(iIndexOfSubPlugin As Integer) Implements PluginUIInterface.IPlugin.SelectSubMainPlugin
    End Sub

    Public Function ReturnRanking() As String Implements PluginUIInterface.IPlugin.ReturnRanking
        Return String.Empty
    End Function

    Public Function ReturnPluginSelectToShow() As String Implements PluginUIInterface.IPlugin.ReturnPluginSelectToShow
        Return String.Empty
    End Function

    Public Function ReturnMultiModeTicking() As Boolean Implements PluginUIInterface.IPlugin.ReturnMultiModeTicking
        Return False
    End Function

    Public Sub ApplyMultiModeTicking(oMultiOrSingleMode As Integer, oParameter As Object) Implements PluginUIInterface.IPlugin.ApplyMultiModeTicking
    End Sub

    Public Function ReturnTablesBddAssociated() As String Implements PluginUIInterface.IPlugin.ReturnTablesBddAssociated
        Return String.Empty
    End Function

    Public Function OpenForm1(oOpeningType As Object, oHandleParent As System.IntPtr, Arg As Object()) As Object Implements PluginUIInterface.IPlugin.OpenForm1
        Return Nothing
    End Function

    Public Function OpenForm2(oOpeningType As Object, oHandleParent As System.IntPtr, Arg As Object()) As Object Implements PluginUIInterface.IPlugin.OpenForm2
        Return Nothing
    End Function

    Public Function OpenForm3(oOpeningType As Object, oHandleParent As System.IntPtr, Arg As Object()) As Object Implements PluginUIInterface.IPlugin.OpenForm3
        Return Nothing
    End Function

    Public Sub ChangeCursor(bExistCursor As Boolean) Implements PluginUIInterface.IPlugin.ChangeCursor
        If Not oTile Is Nothing AndAlso oTile.IsHandleCreated AndAlso Not oTile.Disposing AndAlso Not oTile.IsDisposed Then
            ' In the dashboard's edit mode the tile's head shows the move cursor.
            HeadPanel().Cursor = If(bExistCursor, System.Windows.Forms.Cursors.NoMove2D, System.Windows.Forms.Cursors.Default)
        End If
    End Sub

    Public Function ReturnValue(Optional iCase As Integer = 0, Optional Arg() As Object = Nothing) As Object Implements PluginUIInterface.IPlugin.ReturnValue
        Return Nothing
    End Function

    Public Function ReturnControl(Optional iCase As Integer = 0) As Object Implements PluginUIInterface.IPlugin.ReturnControl
        Return Nothing
    End Function

    Public Function ReturnIndexOfColumnsCollectionToApply() As Integer() Implements PluginUIInterface.IPlugin.ReturnIndexOfColumnsCollectionToApply
        Return Nothing
    End Function
End Class
