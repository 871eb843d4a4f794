Imports GesFineBdd
Imports GesFineBdd.BddMod

''' <summary>
''' The dashboard plug-in of this tile, built as 005_DashboardEventNote's PluginClass: a borderless,
''' non-top-level form that holds F_AM docked and is returned by ReturnPlugin, so the host can put it
''' in a dashboard column (a FlowLayoutPanel of the main window).
''' </summary>
Public Class PluginClass
    Inherits System.Windows.Forms.Form
    Implements PluginUIInterface.IPlugin

    Private oF_AM As F_AM

    Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    Private Sub InitializeComponent()
        oF_AM = New F_AM
        SuspendLayout()
        oF_AM.TopLevel = False
        oF_AM.FormBorderStyle = FormBorderStyle.None
        Controls.Add(oF_AM)
        oF_AM.Dock = DockStyle.Fill
        ResumeLayout(False)
        oF_AM.Handler_F_AM()
        oF_AM.Translate_F_AM(oF_AM)
        oF_AM.Presentation_F_AM(oF_AM)
        oF_AM.Show()
        FormBorderStyle = FormBorderStyle.None
        ControlBox = False
        ShowInTaskbar = False
        TopLevel = False
        Visible = True
    End Sub

    Public Function ReturnPlugin() As System.Windows.Forms.Form Implements PluginUIInterface.IPlugin.ReturnPlugin
        Return Me
    End Function

    Public Sub LoadDataAll(oRefreshType As Integer) Implements PluginUIInterface.IPlugin.LoadDataAll
        If Not oF_AM Is Nothing AndAlso oF_AM.IsHandleCreated AndAlso Not oF_AM.Disposing AndAlso Not oF_AM.IsDisposed Then
            oF_AM.Invoke(oF_AM.Get_AccountListviewDelegate)
        End If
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
        If Not oF_AM Is Nothing AndAlso oF_AM.IsHandleCreated AndAlso Not oF_AM.Disposing AndAlso Not oF_AM.IsDisposed Then
            oF_AM.Invoke(oF_AM.Translate_F_AMDelegate, {oF_AM})
            oF_AM.Invoke(oF_AM.Presentation_F_AMDelegate, {oF_AM})
        End If
    End Sub

    Public Sub ReloadDateToday() Implements PluginUIInterface.IPlugin.ReloadDateToday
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
        If Not oF_AM Is Nothing AndAlso oF_AM.IsHandleCreated AndAlso Not oF_AM.Disposing AndAlso Not oF_AM.IsDisposed Then
            ' In the dashboard's edit mode the tile's head shows the move cursor.
            If bExistCursor = True Then
                oF_AM.Split_Account.Panel1.Cursor = System.Windows.Forms.Cursors.NoMove2D
            Else
                oF_AM.Split_Account.Panel1.Cursor = System.Windows.Forms.Cursors.Default
            End If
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
