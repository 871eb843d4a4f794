Imports GesFineBdd
Imports GesFineBdd.BddMod
Imports Xunit

''' <summary>The account graph (013): the balance of the account ticked in the account panel (032), day by day.</summary>
Public Class MainAccountGraphTests
    Implements IDisposable

    ''' <summary>
    ''' The account panel, registered under the key "SelectAccount", shown in its own host and
    ''' loaded by the constructor before each test. The graph tests run only after its LoadDataAll
    ''' has read the ticked account that Add_TickedAccount writes.
    ''' </summary>
    Private ReadOnly oSelect As New SelectAccount.PluginClass
    Private ReadOnly oPlugin As New MainAccountGraph.PluginClass
    ''' <summary>
    ''' Every host form made by Show_Plugin goes here, so Dispose can free them all. Index 0 is
    ''' always the account panel's host, so the graph's host is at index 1, which Find_Tool's caller
    ''' relies on.
    ''' </summary>
    Private ReadOnly oHosts As New List(Of Form)

    Public Sub New()
        New_Database()
        Add_TickedAccount()
        ' Four transactions of account 1: one before the January window (500 on Dec 20), two
        ' inside it (-200 on Jan 10, +50 on Jan 20) and one after it (1000 on Feb 2). The window
        ' is then Jan 1 to Jan 31, so the graph should carry 500 in and never show the 1000.
        For Each stTC As String In {"'2025-12-20 00:00:00', 500", "'2026-01-10 00:00:00', -200", "'2026-01-20 00:00:00', 50", "'2026-02-02 00:00:00', 1000"}
            Assert.True(ExecuteSQLNonQuery("INSERT INTO [transaction] (idAccount, dDateReal, dcAmount) VALUES (1, " & stTC & ")", oConnection, False))
        Next
        Set_PluginMade("SelectAccount", oSelect)
        oHosts.Add(Show_Plugin(oSelect))
        ' RunClosingDialogs returns the texts of the message boxes it had to close, so an empty
        ' list means the load showed no message.
        Assert.Empty(RunClosingDialogs(Sub() oSelect.LoadDataAll(0)))
    End Sub

    ''' <summary>The holder Alice and her account 1 "Current", ticked (the account panel's own rows: no screen of this part makes them).</summary>
    Friend Shared Sub Add_TickedAccount()
        ' The holder name is crypted with Get_StringId() and an empty second key. INSERT OR
        ' REPLACE lets a second call on the same database replace the holder row instead of
        ' failing on its key.
        Dim stHolder As String = New GesFineClass.EncryptData(Get_StringId(), String.Empty).EncryptData("Alice")
        ExecuteSQLNonQuery("INSERT OR REPLACE INTO Holder (IdHolder, NameCrypted, PasswordCrypted) VALUES (" & C_HOLDER & ", '" & stHolder & "', '')", oConnection, False)
        Dim stName As String = New GesFineClass.EncryptData(Get_StringId(), Get_StringId()).EncryptData("Current")
        Dim oParam As New ParametersSQL
        oParam.Add("@account", stName)
        ' The Auth value is "bAuth" crypted under a key made of the holder id, the first nine
        ' characters of the crypted holder name, the account id 1 and the first nine of the
        ' crypted account name. Changing either name or the id means rebuilding this key.
        ' Substring(0, 9) needs both crypted strings to be at least nine characters long.
        oParam.Add("@auth", New GesFineClass.EncryptData(Get_StringId(), C_HOLDER & stHolder.Substring(0, 9) & 1 & stName.Substring(0, 9)).EncryptData("bAuth"))
        ' Checked = 1 is the tick that the panel reads.
        Assert.True(ExecuteSQLNonQuery("INSERT INTO TA_account (id_account, id_holder, account, Affichage, Auth, Checked) VALUES (1, " & C_HOLDER & ", @account, 1, @auth, 1)", oConnection, False, False, False, oParam))
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' The host forms are freed before the plugin registry is reset.
        oHosts.ForEach(Sub(o) o.Dispose())
        Update_PluginReset()
    End Sub

    <Fact>
    Public Sub Load_DrawsTheBalanceOfTheTickedAccountBetweenTheDatesOfTheViewParameters()
        oHosts.Add(Show_Plugin(oPlugin))
        ' View parameters are "AccountGraph|Single;/" followed by comma-separated key=value pairs.
        ' Here they set the date window to January 2026.
        Assert.Empty(RunClosingDialogs(Sub() oPlugin.ApplyParameters("AccountGraph|Single;/DateDbMin=2026-01-01 00:00:00,DateDbMax=2026-01-31 00:00:00")))
        Assert.Empty(RunClosingDialogs(Sub() oPlugin.LoadDataAll(0)))

        Dim oPane As ZedGraph.GraphPane = CType(oPlugin.ReturnControlOfItems(), ZedGraph.ZedGraphControl).GraphPane
        ' The graph has a single curve for the single ticked account.
        Assert.Equal(1, oPane.CurveList.Count)
        Dim oPoints As ZedGraph.IPointList = oPane.CurveList(0).Points
        ' 31 points, one per day from Jan 1 to Jan 31 inclusive.
        Assert.Equal(31, oPoints.Count)
        ' Point 0 (Jan 1) is 500, carried in from Dec 20. Point 9 (Jan 10) is 500 - 200 = 300.
        ' Point 30 (Jan 31) is 300 + 50 = 350.
        Assert.Equal({500.0, 300.0, 350.0}, {oPoints(0).Y, oPoints(9).Y, oPoints(30).Y})
    End Sub

    <Fact>
    Public Sub ParametersSelected_AreReadBackByApplyParameters()
        oHosts.Add(Show_Plugin(oPlugin))
        ' The parameters cover the date types and the axis modes. The string the plugin returns is
        ' then given to a fresh graph, and it must come back unchanged. ReturnParametersSelected
        ' and ApplyParameters therefore have to stay exact inverses.
        Quiet(Sub() oPlugin.ApplyParameters("AccountGraph|Single;/TypeOfDateDbMin=0,DateDbMin=2026-01-01 00:00:00,TypeOfDateDbMax=0,DateDbMax=2026-01-31 00:00:00,AxisModeJ=1,AxisModeC=2"))
        Dim stSelected As String = oPlugin.ReturnParametersSelected()

        Dim oOther As New MainAccountGraph.PluginClass
        oHosts.Add(Show_Plugin(oOther))
        Quiet(Sub() oOther.ApplyParameters(stSelected))
        Assert.Equal(stSelected, oOther.ReturnParametersSelected())
        Assert.Contains("AxisModeJ=1,AxisModeC=2", stSelected)
    End Sub

    <Fact>
    Public Sub LineTool_DrawsOnTheAccountGraph_ThroughItsMouseEvents()
        oHosts.Add(Show_Plugin(oPlugin))
        Quiet(Sub() oPlugin.ApplyParameters("AccountGraph|Single;/DateDbMin=2026-01-01 00:00:00,DateDbMax=2026-01-31 00:00:00"))
        Quiet(Sub() oPlugin.LoadDataAll(0))
        Dim oGraph As ZedGraph.ZedGraphControl = CType(oPlugin.ReturnControlOfItems(), ZedGraph.ZedGraphControl)
        ' oHosts(1) is this graph's host, index 0 being the account panel's. The tool strip is
        ' found by the recursive search of Find_Tool.
        Dim oTool As ToolGraph.ToolGraphEx = Find_Tool(oHosts(1))
        Dim oScale As ZedGraph.Scale = oGraph.GraphPane.XAxis.Scale
        Dim oRange As New List(Of MouseEventArgs)
        For Each dbPart As Double In {0.25, 0.75}
            ' A quarter and three quarters of the way along the x scale, at y = 400 in axis units,
            ' converted to pixel coordinates for the mouse events.
            Dim oPixel As PointF = oGraph.GraphPane.GeneralTransform(oScale.Min + (oScale.Max - oScale.Min) * dbPart, 400, ZedGraph.CoordType.AxisXYScale)
            oRange.Add(New MouseEventArgs(MouseButtons.Left, 1, CInt(oPixel.X), CInt(oPixel.Y), 0))
        Next
        ' OnMouseDown, OnMouseMove and OnMouseUp are protected members of Control. Reflection with
        ' NonPublic Or Instance calls them on the graph as real mouse input would.
        Dim Raise = Sub(stMethod As String, e As MouseEventArgs) GetType(Control).GetMethod(stMethod, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(oGraph, {e})

        Quiet(Sub()
                  ' The line tool is chosen first, so the press, drag and release that follow draw
                  ' a line between the two points.
                  oTool.oF_ToolGraph.Tool_Graph.Items("Btn_Graph_LineO").PerformClick()
                  Raise("OnMouseDown", oRange(0))
                  Raise("OnMouseMove", oRange(1))
                  Raise("OnMouseUp", oRange(1))
              End Sub)

        Assert.IsType(Of ZedGraph.LineObj)(Assert.Single(oGraph.GraphPane.GraphObjList))
    End Sub

    ''' <summary>
    ''' Depth-first search through the whole control tree. It returns the first ToolGraphEx found,
    ''' or Nothing if there is none.
    ''' </summary>
    Private Shared Function Find_Tool(ByVal oParent As Control) As ToolGraph.ToolGraphEx
        For Each oChild As Control In oParent.Controls
            If TypeOf oChild Is ToolGraph.ToolGraphEx Then Return CType(oChild, ToolGraph.ToolGraphEx)
            Dim oFound As ToolGraph.ToolGraphEx = Find_Tool(oChild)
            If oFound IsNot Nothing Then Return oFound
        Next
        Return Nothing
    End Function

End Class
