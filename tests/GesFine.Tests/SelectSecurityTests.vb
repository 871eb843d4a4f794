Imports GesFineBdd.BddMod
Imports Xunit

Public Class SelectSecurityTests
    Implements IDisposable

    ''' <summary>
    ''' Obtained from Get_Plugin rather than created directly, so the tests cover the lookup the
    ''' host uses.
    ''' </summary>
    Private ReadOnly oPlugin As PluginUIInterface.IPlugin
    Private ReadOnly oHost As Form
    ''' <summary>
    ''' Whatever Run_WithDialogs returns from the first load; the first test checks it.
    ''' </summary>
    Private ReadOnly oShown As List(Of String)

    ''' <summary>The security panel as the host asks for it (012: Get_Plugin("PluginSecurity")), shown and loaded.</summary>
    Public Sub New()
        New_Database()
        oPlugin = Get_Plugin("PluginSecurity", True)
        oHost = Show_Plugin(oPlugin)
        ' The load runs under Run_WithDialogs instead of Quiet, so its messages are collected
        ' rather than failing the constructor.
        oShown = Run_WithDialogs(Sub() oPlugin.LoadDataAll(0))
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        oHost.Dispose()
        Update_PluginReset()
    End Sub

    <Fact>
    Public Sub Open_ThroughTheRegistry_ShowsTheSecurityTree_WhoseLoadStopsAtTheHiddenListQuery()
        Assert.IsType(Of SelectSecurity.PluginClass)(oPlugin)
        ' The control handed to the host is the CtrlTreeView1 tree found on the host form.
        Assert.Same(Find(Of TreeView)(oHost, "CtrlTreeView1"), oPlugin.ReturnControlOfItems())
        ' F_SM.LoadSecurities reads the security lists with SQL hidden behind f.ao: the only message names its table's id.
        Assert.Equal(1, oShown.Count)
        Assert.Contains("-1176789083", oShown(0))
    End Sub

    <Fact>
    Public Sub ApplyMultiModeTicking_SetsThePanelsTickingMode()
        ' The mode is written to the shared SecuritySetting.oMultiOrSingleMode, so it outlives
        ' this plugin instance.
        Quiet(Sub() oPlugin.ApplyMultiModeTicking(MultiOrSingleMode.Multi, False))
        Assert.Equal(MultiOrSingleMode.Multi, SelectSecurity.SecuritySetting.oMultiOrSingleMode)

        Quiet(Sub() oPlugin.ApplyMultiModeTicking(MultiOrSingleMode.Single, False))
        Assert.Equal(MultiOrSingleMode.Single, SelectSecurity.SecuritySetting.oMultiOrSingleMode)
    End Sub

    Private Shared Function Texts(ByVal oControl As Control) As String
        ' Recursive: the form's text, then the text of every nested control, all joined by spaces,
        ' so a message is found at whatever depth its label sits.
        Return oControl.Text & " " & String.Join(" ", oControl.Controls.Cast(Of Control).Select(Function(c) Texts(c)))
    End Function

    <Fact>
    Public Sub AddList_WithoutAName_IsRefusedWithTheProgramsMessage()
        Dim stMessage As String = Nothing
        Dim bStillOpen As Boolean

        ' The tlbSupprimerSelect button opens the list dialog, and OK is pressed with no name
        ' typed. The next handler records the message and answers OK. The last one finds the
        ' dialog still open and cancels it.
        Dim oLeft As List(Of String) = Run_WithDialogs(Sub() Find(Of ToolStrip)(oHost, "ToolStrip1").Items("tlbSupprimerSelect").PerformClick(),
                                                       Sub(oForm) Find(Of Button)(oForm, "OK").PerformClick(),
                                                       Sub(oForm)
                                                           stMessage = Texts(oForm)
                                                           Answer(DialogResult.OK)(oForm)
                                                       End Sub,
                                                       Sub(oForm)
                                                           bStillOpen = TypeOf oForm Is SelectSecurity.F_LS
                                                           Find(Of Button)(oForm, "Cancel").PerformClick()
                                                       End Sub)

        Assert.Empty(oLeft)
        ' The message shown is the program's ID_22202 text from oRM.
        Assert.Contains(oRM.GetString("ID_22202"), stMessage)
        ' Refusing the name keeps the F_LS dialog open rather than closing it.
        Assert.True(bStillOpen)
    End Sub

End Class
