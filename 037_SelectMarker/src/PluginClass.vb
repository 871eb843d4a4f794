Imports GesFineBdd.BddMod

''' <summary>
''' The marker plug-in the host and the other parts ask for (Get_Plugin("Marker")): a borderless form holding
''' SelectMarkerForm (F_MrkM) that forwards each IPlugin call to it, as the other select plug-ins do. OpenForm1
''' opens the marker dialog (F_Mrk), OpenForm2 the marker picker (F_MrkS). Every call to the panel first checks
''' that it has a live handle, because Control.Invoke throws without one.
''' </summary>
Public Class PluginClass
    Inherits System.Windows.Forms.Form
    Implements PluginUIInterface.IPlugin

    Private oSelectMarker As SelectMarkerForm

    Public Sub New()
        oSelectMarker = New SelectMarkerForm
        Me.SuspendLayout()
        oSelectMarker.TopLevel = False
        oSelectMarker.FormBorderStyle = FormBorderStyle.None
        Me.Controls.Add(oSelectMarker)
        oSelectMarker.Dock = DockStyle.Fill
        Me.ResumeLayout(False)
        oSelectMarker.Handler_F_MrkM()
        oSelectMarker.Translate_F_MrkM(oSelectMarker)
        oSelectMarker.Presentation_F_MrkM(oSelectMarker)
        oSelectMarker.Show()

        Me.FormBorderStyle = FormBorderStyle.None
        Me.ControlBox = False
        Me.ShowInTaskbar = False
        Me.TopLevel = False
        Me.Visible = True
    End Sub

    Private Function IsPanelLive() As Boolean
        Return oSelectMarker IsNot Nothing AndAlso oSelectMarker.IsHandleCreated AndAlso Not oSelectMarker.Disposing AndAlso Not oSelectMarker.IsDisposed
    End Function

    Public Function ReturnPlugin() As Form Implements PluginUIInterface.IPlugin.ReturnPlugin
        Return Me
    End Function

    Public Sub LoadDataAll(ByVal oRefreshType As Integer) Implements PluginUIInterface.IPlugin.LoadDataAll
        If IsPanelLive() Then oSelectMarker.Invoke(oSelectMarker.LoadSelectMarkerDelegate)
    End Sub

    Public Sub LoadData1(ByVal oRefreshType As Integer) Implements PluginUIInterface.IPlugin.LoadData1
        If IsPanelLive() Then oSelectMarker.Invoke(oSelectMarker.LoadSelectMarkerDelegate)
    End Sub

    Public Sub LoadData2(ByVal oRefreshType As Integer) Implements PluginUIInterface.IPlugin.LoadData2
        If IsPanelLive() Then oSelectMarker.Invoke(oSelectMarker.LoadSelectMarkerDelegate)
    End Sub

    Public Sub LoadDataNo(ByVal oRefreshType As Integer) Implements PluginUIInterface.IPlugin.LoadDataNo
    End Sub

    Public Sub ReloadUserInterface() Implements PluginUIInterface.IPlugin.ReloadUserInterface
        If IsPanelLive() Then
            oSelectMarker.Invoke(oSelectMarker.Translate_F_MrkMDelegate, oSelectMarker)
            oSelectMarker.Invoke(oSelectMarker.Presentation_F_MrkMDelegate, oSelectMarker)
        End If
    End Sub

    Public Sub ReloadDateToday() Implements PluginUIInterface.IPlugin.ReloadDateToday
    End Sub

    ''' <summary>Ticks every marker again (no filter).</summary>
    Public Sub ResetData() Implements PluginUIInterface.IPlugin.ResetData
        If IsPanelLive() Then oSelectMarker.Invoke(oSelectMarker.SelectMarkerAllCheckDelegate)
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

    Public Function ReturnRanking() As String Implements PluginUIInterface.IPlugin.ReturnRanking
        Return "1"
    End Function

    Public Function ReturnSelectedItem() As Object Implements PluginUIInterface.IPlugin.ReturnSelectedItem
        If IsPanelLive() AndAlso oSelectMarker.TreeViewMarker.SelectedNode IsNot Nothing Then Return oSelectMarker.TreeViewMarker.SelectedNode.Tag
        Return Nothing
    End Function

    ''' <summary>The ticked markers (the root "all markers" left out), Nothing when none is; stReturnDataInLevelChecked: their ids, comma-separated.</summary>
    Public Function ReturnCheckedItem(ByRef stReturnDataInLevelChecked As String) As Object Implements PluginUIInterface.IPlugin.ReturnCheckedItem
        stReturnDataInLevelChecked = String.Empty
        If Not IsPanelLive() Then Return Nothing
        Dim aoMarkers As Marker() = oSelectMarker.TreeViewMarker.Nodes.Cast(Of TreeNode).Where(Function(n) n.Checked AndAlso Not CType(n.Tag, Marker).bGesFine).Select(Function(n) CType(n.Tag, Marker)).ToArray
        If aoMarkers.Length = 0 Then Return Nothing
        stReturnDataInLevelChecked = String.Join(",", aoMarkers.Select(Function(m) m.iIdMarker.ToString))
        Return aoMarkers
    End Function

    Public Function ReturnAllItems() As Object Implements PluginUIInterface.IPlugin.ReturnAllItems
        If IsPanelLive() Then Return oSelectMarker.TreeViewMarker.Nodes
        Return Nothing
    End Function

    Public Function ReturnControlOfItems() As Object Implements PluginUIInterface.IPlugin.ReturnControlOfItems
        If IsPanelLive() Then Return oSelectMarker.TreeViewMarker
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

    ''' <summary>The database tables the panel shows: a change of them (Update_PluginTables) reloads it.</summary>
    Public Function ReturnTablesBddAssociated() As String Implements PluginUIInterface.IPlugin.ReturnTablesBddAssociated
        Return "t_" & Name_DllMarker & ";r_" & Name_DllMarker
    End Function

    Public Function ReturnPluginSelectToShow() As String Implements PluginUIInterface.IPlugin.ReturnPluginSelectToShow
        Return String.Empty
    End Function

    Public Function ReturnMultiModeTicking() As Boolean Implements PluginUIInterface.IPlugin.ReturnMultiModeTicking
        Return False
    End Function

    Public Sub ApplyMultiModeTicking(ByVal oMultiOrSingleMode As Integer, ByVal oParameter As Object) Implements PluginUIInterface.IPlugin.ApplyMultiModeTicking
    End Sub

    ''' <summary>
    ''' The marker dialog (F_Mrk): oOpeningType FormType.Add or FormType.Update (its title), Arg = {TreeView of the
    ''' markers, Marker to edit}. Returns the marker as the dialog leaves it (an empty Marker when cancelled).
    ''' </summary>
    Public Function OpenForm1(ByVal oOpeningType As Object, ByVal oHandleParent As IntPtr, ByVal Arg() As Object) As Object Implements PluginUIInterface.IPlugin.OpenForm1
        Dim oMarker As Marker = CType(Arg(1), Marker)
        Dim oF_Mrk As New MarkerSelectForm
        oF_Mrk.eFormType = CType(oOpeningType, FormType)
        oF_Mrk.oHandleParent = oHandleParent
        oF_Mrk.Open(oSelectMarker, CType(Arg(0), TreeView), oMarker)
        Return oMarker
    End Function

    ''' <summary>
    ''' The marker picker (F_MrkS): oOpeningType MarkerType.Pannel or Interpannel, Arg = {TreeView of the markers,
    ''' id of the marker shown first}. Returns the id chosen (0 when cancelled).
    ''' </summary>
    Public Function OpenForm2(ByVal oOpeningType As Object, ByVal oHandleParent As IntPtr, ByVal Arg() As Object) As Object Implements PluginUIInterface.IPlugin.OpenForm2
        Dim iIdMarker As Integer = CInt(Arg(1))
        Dim oF_MrkS As New MarkerSelectForm2
        oF_MrkS.eInputType = CType(oOpeningType, MarkerType)
        oF_MrkS.oHandleParent = oHandleParent
        oF_MrkS.Open(CType(Arg(0), TreeView), iIdMarker)
        Return iIdMarker
    End Function

    Public Function OpenForm3(ByVal oOpeningType As Object, ByVal oHandleParent As IntPtr, ByVal Arg() As Object) As Object Implements PluginUIInterface.IPlugin.OpenForm3
        Return Nothing
    End Function

    Public Sub ChangeCursor(ByVal bExistCursor As Boolean) Implements PluginUIInterface.IPlugin.ChangeCursor
        If IsPanelLive() Then
            Dim oCursor As Cursor = If(bExistCursor, Cursors.Hand, Cursors.Default)
            oSelectMarker.LabelMarker.Cursor = oCursor
            oSelectMarker.LabelCheck.Cursor = oCursor
            oSelectMarker.SplitMain.Panel1.Cursor = oCursor
        End If
    End Sub

    Public Function ReturnValue(Optional ByVal iCase As Integer = 0, Optional ByVal Arg() As Object = Nothing) As Object Implements PluginUIInterface.IPlugin.ReturnValue
        Return Nothing
    End Function

    ''' <summary>Sizes the label of the ticked markers to the panel (called after the host resized it).</summary>
    Public Function ReturnControl(Optional ByVal iCase As Integer = 0) As Object Implements PluginUIInterface.IPlugin.ReturnControl
        If IsPanelLive() Then oSelectMarker.Invoke(oSelectMarker.SelectMarkerUpdateLabelDelegate)
        Return Nothing
    End Function

    Public Function ReturnIndexOfColumnsCollectionToApply() As Integer() Implements PluginUIInterface.IPlugin.ReturnIndexOfColumnsCollectionToApply
        Return Nothing
    End Function

End Class
