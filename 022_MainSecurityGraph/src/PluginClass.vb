' Hosts the security-follow screen as a plugin form. On the first ReturnPlugin call it writes
' default display settings into the shared XML settings document, resets stored values that are
' out of range, and builds an F_SFollow form containing an F_SGraph and its ToolGraph. The host's
' refresh calls (LoadData*, ReloadUserInterface, ReloadDateToday) do nothing until that form
' exists, has a handle and is not being disposed. When it is ready, they run the form's delegates
' through Invoke. ApplyParameters parses the "<section tag>/key=value,key=value" string that
' ReturnParametersSelected produces. The shared flag SecurityManageVariable.bGlobalInProgress is
' raised around Show calls and programmatic control changes and lowered straight after.
Imports PluginUIInterface
Imports GesFineIcon
Imports GesFineBdd


Public Class PluginClass
    Inherits System.Windows.Forms.Form
    Implements PluginUIInterface.IPlugin

#Region "Fields"

    ''' <summary>
    ''' Holds the IContainer for this form.
    ''' </summary>
    Private components As System.ComponentModel.Container = Nothing

    ''' <summary>
    ''' A reference to the form to be returned.
    ''' </summary>
    Private oF_SFollow As MainSecurityGraph.F_SFollow

#End Region

#Region "Methods"

#Region "Dispose"

    ''' <summary>
    ''' Clean up any resources used.
    ''' </summary>
    ''' <param name="disposing"></param>
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Only the components container is released here, and only on an explicit dispose; the
        ' base form's Dispose runs in both the disposing and finalizing cases.
        If disposing AndAlso Me.components IsNot Nothing Then
            Me.components.Dispose()
        End If

        ' The base call must run on both paths so the form's own handle and child controls are
        ' released even when components is Nothing.
        MyBase.Dispose(disposing)
    End Sub

#End Region

#Region "ReturnPlugin"

    ''' <summary>
    ''' Builds the whole embedded UI once, called from ReturnPlugin while oF_SFollow is still
    ''' Nothing. The order matters. Defaults are written first so every later GetXml_Key* read finds
    ''' a node. The forms are nested inside one SuspendLayout/ResumeLayout pair. Column and range
    ''' checks run before the graph and follow forms are initialised, so those forms read corrected
    ''' settings.
    ''' </summary>
    Private Sub LoadPlugin()
        ' The returned string is a format with two placeholders. Each check below fills them with
        ' the section tag and one key name to build the XPath query given to SelectSingleNode.
        Dim xFollowGraph_Criteria As String = BddMod.Get_PathXmlSearch()

        ' --- PARAMETERS : Default values ---
        If BddMod.XmlDocReference.SelectSingleNode(String.Format(xFollowGraph_Criteria, strTagFGND, strTagFGNColumnsTS)) Is Nothing Then
            ' A default is written only when the node is missing, so a value the user already
            ' saved is never overwritten here. The same test-then-write pattern repeats for each
            ' key down to the filter settings.
            BddMod.SetXml_KeyValue(strTagFGNColumnsTS, String.Empty, strTagFGND)
        End If
        If BddMod.XmlDocReference.SelectSingleNode(String.Format(xFollowGraph_Criteria, strTagFGND, strTagFGNFollowGraphColumns)) Is Nothing Then
            BddMod.SetXml_KeyValue(strTagFGNFollowGraphColumns, String.Empty, strTagFGND)
        End If
        If BddMod.XmlDocReference.SelectSingleNode(String.Format(xFollowGraph_Criteria, strTagFGND, strTagFGNDisplayWithoutGraph)) Is Nothing Then
            BddMod.SetXml_KeyValue(strTagFGNDisplayWithoutGraph, False, strTagFGND)
        End If
        If BddMod.XmlDocReference.SelectSingleNode(String.Format(xFollowGraph_Criteria, strTagFGND, strTagFGNDisplayWithoutTS)) Is Nothing Then
            BddMod.SetXml_KeyValue(strTagFGNDisplayWithoutTS, False, strTagFGND)
        End If
        If BddMod.XmlDocReference.SelectSingleNode(String.Format(xFollowGraph_Criteria, strTagFGND, strTagFGNPercentHeightSplitDisplay1)) Is Nothing Then
            BddMod.SetXml_KeyValue(strTagFGNPercentHeightSplitDisplay1, 80, strTagFGND)
        End If
        If BddMod.XmlDocReference.SelectSingleNode(String.Format(xFollowGraph_Criteria, strTagFGND, strTagFGNGraphWithCrossHair)) Is Nothing Then
            BddMod.SetXml_KeyValue(strTagFGNGraphWithCrossHair, True, strTagFGND)
        End If
        If BddMod.XmlDocReference.SelectSingleNode(String.Format(xFollowGraph_Criteria, strTagFGND, strTagFGNGraphHeightSplit)) Is Nothing Then
            BddMod.SetXml_KeyValue(strTagFGNGraphHeightSplit, 200, strTagFGND)
        End If
        If BddMod.XmlDocReference.SelectSingleNode(String.Format(xFollowGraph_Criteria, strTagFGND, strTagFGNFormatDate)) Is Nothing Then
            BddMod.SetXml_KeyValue(strTagFGNFormatDate, 0, strTagFGND)
        End If
        If BddMod.XmlDocReference.SelectSingleNode(String.Format(xFollowGraph_Criteria, strTagFGND, strTagFGNTimeDefault)) Is Nothing Then
            BddMod.SetXml_KeyValue(strTagFGNTimeDefault, 0, strTagFGND)
        End If
        If BddMod.XmlDocReference.SelectSingleNode(String.Format(xFollowGraph_Criteria, strTagFGND, strTagFGNDateMinDefault)) Is Nothing Then
            BddMod.SetXml_KeyValue(strTagFGNDateMinDefault, 180, strTagFGND)
        End If
        If BddMod.XmlDocReference.SelectSingleNode(String.Format(xFollowGraph_Criteria, strTagFGND, strTagFGNDateMaxDefault)) Is Nothing Then
            BddMod.SetXml_KeyValue(strTagFGNDateMaxDefault, 160, strTagFGND)
        End If
        If BddMod.XmlDocReference.SelectSingleNode(String.Format(xFollowGraph_Criteria, strTagFGND, strTagFGNIndicatorChecked)) Is Nothing Then
            ' The default indicator list joins seven constants with ';'. This matches the exact
            ' count of seven that is checked again after loading.
            BddMod.SetXml_KeyValue(strTagFGNIndicatorChecked, CstTSIndicatorDefault_IDPROG & ";" & CstTSIndicatorDefault_IDNAT & ";" & CstTSIndicatorDefault_STOP & ";" & CstTSIndicatorDefault_TARGET & ";" & CstTSIndicatorDefault_MMS & ";" & CstTSIndicatorDefault_MML & ";" & CstTSIndicatorDefault_VOLMOYPER, strTagFGND)
        End If
        If BddMod.XmlDocReference.SelectSingleNode(String.Format(xFollowGraph_Criteria, strTagFGND, strTagFGNCustomerPortfolio)) Is Nothing Then
            BddMod.SetXml_KeyValue(strTagFGNCustomerPortfolio, True, strTagFGND)
        End If
        If BddMod.XmlDocReference.SelectSingleNode(String.Format(xFollowGraph_Criteria, strTagFGND, strTagFGNForceWithCustomerPortfolio)) Is Nothing Then
            BddMod.SetXml_KeyValue(strTagFGNForceWithCustomerPortfolio, False, strTagFGND)
        End If
        If BddMod.XmlDocReference.SelectSingleNode(String.Format(xFollowGraph_Criteria, strTagFGND, strTagFGNGraphWithGrid)) Is Nothing Then
            BddMod.SetXml_KeyValue(strTagFGNGraphWithGrid, False, strTagFGND)
        End If
        If BddMod.XmlDocReference.SelectSingleNode(String.Format(xFollowGraph_Criteria, strTagFGND, strTagFGNDisplayWithoutIndicator)) Is Nothing Then
            BddMod.SetXml_KeyValue(strTagFGNDisplayWithoutIndicator, True, strTagFGND)
        End If
        If BddMod.XmlDocReference.SelectSingleNode(String.Format(xFollowGraph_Criteria, strTagFGND, strTagFGNGraphWithLegend)) Is Nothing Then
            BddMod.SetXml_KeyValue(strTagFGNGraphWithLegend, True, strTagFGND)
        End If
        If BddMod.XmlDocReference.SelectSingleNode(String.Format(xFollowGraph_Criteria, strTagFGND, strTagFGNCustomerDepositary)) Is Nothing Then
            BddMod.SetXml_KeyValue(strTagFGNCustomerDepositary, 0, strTagFGND)
        End If
        If BddMod.XmlDocReference.SelectSingleNode(String.Format(xFollowGraph_Criteria, strTagFGND, strTagFGNFilterPortfolio)) Is Nothing Then
            BddMod.SetXml_KeyValue(strTagFGNFilterPortfolio, 0, strTagFGND)
        End If
        If BddMod.XmlDocReference.SelectSingleNode(String.Format(xFollowGraph_Criteria, strTagFGND, strTagFGNFilterSecurity)) Is Nothing Then
            BddMod.SetXml_KeyValue(strTagFGNFilterSecurity, 0, strTagFGND)
        End If

        ' --- Getting instance of F_SFollow ---
        oF_SFollow = New F_SFollow()

        ' Layout is suspended while the three nested forms are created and docked, so the host
        ' form does not relayout after each Controls.Add.
        Me.SuspendLayout()

        ' --- CONTAINER ---
        oF_SFollow.TopLevel = False
        ' A Form must have TopLevel set to False before it can go into another control's Controls
        ' collection; WinForms throws if a top-level form is added. The border is removed so it
        ' looks like a panel.
        oF_SFollow.FormBorderStyle = FormBorderStyle.None
        ' Dock Fill is set after adding, so the follow form takes the whole client area of this
        ' host form.
        Me.Controls.Add(oF_SFollow)
        oF_SFollow.Dock = DockStyle.Fill

        ' --- F_SGRAPH ---
        oF_SFollow.oF_SGraph = New F_SGraph
        ' The same non-top-level, borderless treatment is needed for the graph form before it is
        ' placed in the upper panel of Split_S_Followed1.
        oF_SFollow.oF_SGraph.TopLevel = False
        oF_SFollow.oF_SGraph.FormBorderStyle = FormBorderStyle.None
        oF_SFollow.Split_S_Followed1.Panel1.Controls.Add(oF_SFollow.oF_SGraph)
        oF_SFollow.oF_SGraph.Dock = DockStyle.Fill

        ' --- TOOLGRAPH ---
        oF_SFollow.oF_SGraph.oToolGraph = New ToolGraph.ToolGraphEx
        ' The toolbar height is scaled from 25 at an autoscale font height of 13. For example,
        ' with CurrentAutoScaleDimensions.Height = 26 the height is 25 * 26 / 13 = 50, and at 13
        ' it stays 25. The Single result is implicitly converted to the Integer Height.
        oF_SFollow.oF_SGraph.oToolGraph.Height = 25.0F * oF_SFollow.oF_SGraph.CurrentAutoScaleDimensions.Height / 13.0F
        ' The toolbar goes into Panel1 of the graph's option split and is docked to the bottom of
        ' that panel.
        oF_SFollow.oF_SGraph.SplitContainerOption.Panel1.Controls.Add(oF_SFollow.oF_SGraph.oToolGraph)
        oF_SFollow.oF_SGraph.oToolGraph.Dock = DockStyle.Bottom

        ' Passing False resumes layout without forcing an immediate layout pass; the pending
        ' layout runs on the next normal layout event.
        Me.ResumeLayout(False)

        ' --- Enable double buffering of the grid ---
        Dim oTypeOfGrid As System.Type = oF_SFollow.oF_SGraph.dgv_Donnees.GetType()
        ' DoubleBuffered is a protected member of Control, so it is reached through reflection
        ' with NonPublic and Instance flags on the grid's runtime type.
        Dim oPropertyInfo As System.Reflection.PropertyInfo = oTypeOfGrid.GetProperty("DoubleBuffered", System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Instance)
        ' Setting it to True on the grid instance turns on double buffering for that grid only.
        oPropertyInfo.SetValue(oF_SFollow.oF_SGraph.dgv_Donnees, True, Nothing)

        ' --- PARAMETER : Watchlist construction ---
        Dim strColumnsTS As String = BddMod.GetXml_KeyString(BddMod.XmlDocReference, strTagFGNColumnsTS, strTagFGND)
        ' The stored watchlist column string is validated against the number of '|'-separated
        ' entries in ColumnDefault.TS. When DGV_Ctrl_DisplayColumn rejects it, the stored value is
        ' replaced by that default string.
        If Not BddMod.DGV_Ctrl_DisplayColumn(ColumnDefault.TS.Split("|"c).Length, strColumnsTS) Then
            ' --- Invalid configuration => Default Configuration ---
            BddMod.SetXml_KeyValue(strTagFGNColumnsTS, ColumnDefault.TS, strTagFGND)

        End If
        ' ColumnDefault.SP is a shared value, overwritten here with the result of
        ' DGV_Reset_DisplayColumn on the grid's columns with -1. That result then serves as the
        ' fallback for the follow-graph column setting just below.
        ColumnDefault.SP = BddMod.DGV_Reset_DisplayColumn(oF_SFollow.oF_SGraph.dgv_Donnees.Columns, -1)
        ' The stored follow-graph column string is checked against the grid's actual column count.
        ' An invalid value is replaced by the ColumnDefault.SP just computed, before it is
        ' applied.
        If Not BddMod.DGV_Ctrl_DisplayColumn(oF_SFollow.oF_SGraph.dgv_Donnees.Columns.Count, BddMod.GetXml_KeyString(BddMod.XmlDocReference, strTagFGNFollowGraphColumns, strTagFGND)) Then
            ' --- Invalid configuration => Default Configuration ---
            BddMod.SetXml_KeyValue(strTagFGNFollowGraphColumns, ColumnDefault.SP, strTagFGND)
        End If

        ' --- Apply configuration ---
        BddMod.DGV_Apply_DisplayColumn(oF_SFollow.oF_SGraph.dgv_Donnees.Columns, BddMod.GetXml_KeyString(BddMod.XmlDocReference, strTagFGNFollowGraphColumns, strTagFGND), SecurityManageVariable.bGlobalInProgress)
        ' Both display flags are copied into shared SecurityManageSetting fields. Display_Zone12
        ' below and other code read them from there rather than from XML.
        SecurityManageSetting.bDisplayWithoutGraph = BddMod.GetXml_KeyBoolean(BddMod.XmlDocReference, strTagFGNDisplayWithoutGraph, strTagFGND)
        ' When either flag is set, Display_Zone12 receives 0 and False instead of the stored split
        ' percentage and True. Only the default layout uses the saved percentage.
        SecurityManageSetting.bDisplayWithoutTS = BddMod.GetXml_KeyBoolean(BddMod.XmlDocReference, strTagFGNDisplayWithoutTS, strTagFGND)

        ' --- No modification of horizontal split of container display, if is grid or display without graph is selectioned, because is not the default display ---
        If SecurityManageSetting.bDisplayWithoutGraph OrElse SecurityManageSetting.bDisplayWithoutTS Then
            ' --- Apply display ---
            BddMod.Display_Zone12(oF_SFollow.Split_S_Followed1, SecurityManageSetting.bDisplayWithoutGraph, SecurityManageSetting.bDisplayWithoutTS, 0, False, SecurityManageVariable.bGlobalInProgress)
        Else
            ' --- Apply display ---
            BddMod.Display_Zone12(oF_SFollow.Split_S_Followed1, SecurityManageSetting.bDisplayWithoutGraph, SecurityManageSetting.bDisplayWithoutTS, BddMod.GetXml_KeyInteger(BddMod.XmlDocReference, strTagFGNPercentHeightSplitDisplay1, strTagFGND), True, SecurityManageVariable.bGlobalInProgress)

        End If

        ' --- Display Cross Hair ---
        If BddMod.GetXml_KeyBoolean(BddMod.XmlDocReference, strTagFGNGraphWithCrossHair, strTagFGND) Then
            ' The crosshair button state and the visibility of the option split's Panel2 are set
            ' together, so the button always matches what is shown.
            oF_SFollow.oF_SGraph.ToolStripSplitButton2.CheckState = CheckState.Checked
            oF_SFollow.oF_SGraph.SplitContainerOption.Panel2Collapsed = False
        Else
            ' With the crosshair setting off, the button is unchecked and Panel2 is collapsed.
            oF_SFollow.oF_SGraph.ToolStripSplitButton2.CheckState = CheckState.Unchecked
            oF_SFollow.oF_SGraph.SplitContainerOption.Panel2Collapsed = True
        End If

        ' --- Correction HD ---
        Dim iTimeDefaultHD As Integer = BddMod.GetXml_KeyInteger(BddMod.XmlDocReference, strTagFGNTimeDefault, strTagFGND)
        ' The allowed range is 0 to 2. For example, a stored 3 or -1 is written back as 0. Only
        ' the XML is corrected; the local copy is not used again in this method.
        If iTimeDefaultHD > 2 OrElse iTimeDefaultHD < 0 Then
            BddMod.SetXml_KeyValue(strTagFGNTimeDefault, 0, strTagFGND)
        End If
        Dim iFormatDateHD As Integer = BddMod.GetXml_KeyInteger(BddMod.XmlDocReference, strTagFGNFormatDate, strTagFGND)
        ' The allowed range is 0 to 1; any other stored value is reset to 0.
        If iFormatDateHD > 1 OrElse iFormatDateHD < 0 Then
            BddMod.SetXml_KeyValue(strTagFGNFormatDate, 0, strTagFGND)
        End If
        Dim iDateMinDefaultHD As Integer = BddMod.GetXml_KeyInteger(BddMod.XmlDocReference, strTagFGNDateMinDefault, strTagFGND)
        ' The allowed range is 100 to 200 inclusive. For example, a stored 90 or 250 becomes 180,
        ' while 100 and 200 are kept.
        If iDateMinDefaultHD > 200 OrElse iDateMinDefaultHD < 100 Then
            BddMod.SetXml_KeyValue(strTagFGNDateMinDefault, 180, strTagFGND)
        End If
        Dim iDateMaxDefaultHD As Integer = BddMod.GetXml_KeyInteger(BddMod.XmlDocReference, strTagFGNDateMaxDefault, strTagFGND)
        ' The same 100 to 200 range applies, but the fallback here is 160 rather than 180.
        If iDateMaxDefaultHD > 200 OrElse iDateMaxDefaultHD < 100 Then
            BddMod.SetXml_KeyValue(strTagFGNDateMaxDefault, 160, strTagFGND)
        End If
        Dim strIndicatorChecked As String = BddMod.GetXml_KeyString(BddMod.XmlDocReference, strTagFGNIndicatorChecked, strTagFGND)
        Dim strTstabTSIndicator() As String = strIndicatorChecked.Split(";"c)
        ' Exactly seven ';'-separated parts are required. An empty string splits into one part and
        ' "a;b;c" into three, and both are replaced by the seven-part default.
        If strTstabTSIndicator.Length <> 7 Then
            BddMod.SetXml_KeyValue(strTagFGNIndicatorChecked, CstTSIndicatorDefault_IDPROG & ";" & CstTSIndicatorDefault_IDNAT & ";" & CstTSIndicatorDefault_STOP & ";" & CstTSIndicatorDefault_TARGET & ";" & CstTSIndicatorDefault_MMS & ";" & CstTSIndicatorDefault_MML & ";" & CstTSIndicatorDefault_VOLMOYPER, strTagFGND)
        End If

        ' --- Init F_SGraph ---
        oF_SFollow.oF_SGraph.Handler_F_SGraph()
        ' The graph form is initialised with 0 and True. ReloadUserInterface later repeats this
        ' call for this graph and uses the other forms' security ids with False.
        oF_SFollow.oF_SGraph.Translate_F_SGraph(oF_SFollow.oF_SGraph, 0, True)
        oF_SFollow.oF_SGraph.Presentation_F_SGraph(oF_SFollow.oF_SGraph, True)

        ' The flag is raised only for the Show call, so code run during showing sees it set; it is
        ' lowered immediately afterwards.
        SecurityManageVariable.bGlobalInProgress = True
        oF_SFollow.oF_SGraph.Show()
        SecurityManageVariable.bGlobalInProgress = False

        ' --- Init F_SFollow ---
        oF_SFollow.Handler_F_SFollow()
        ' The follow form is initialised after its embedded graph form has been shown.
        oF_SFollow.Translate_F_SFollow(oF_SFollow)
        oF_SFollow.Presentation_F_SFollow(oF_SFollow)

        ' --- Display ---
        oF_SFollow.HelpProvider.HelpNamespace = BddMod.GetXml_KeyString(BddMod.XmlDocReference, strTagHelpNamespace_MainSecurityManage, String.Empty)
        ' The flag stays raised while the follow form is shown and this host form is turned into a
        ' borderless, non-top-level, visible form.
        SecurityManageVariable.bGlobalInProgress = True
        oF_SFollow.Show()
        Me.FormBorderStyle = FormBorderStyle.None
        Me.ControlBox = False
        Me.ShowInTaskbar = False
        ' As with the child forms, TopLevel False lets the form returned by ReturnPlugin be placed
        ' in another container's Controls.
        Me.TopLevel = False
        Me.Visible = True
        SecurityManageVariable.bGlobalInProgress = False

    End Sub

    ''' <summary>
    ''' Builds the UI lazily. The first call runs LoadPlugin, and later calls skip it because
    ''' oF_SFollow is already set. The value returned is this host form, not the inner follow form.
    ''' </summary>
    Function ReturnPlugin() As System.Windows.Forms.Form Implements PluginUIInterface.IPlugin.ReturnPlugin

        If oF_SFollow Is Nothing Then
            LoadPlugin()
        End If

        Return Me

    End Function

#End Region

#Region "LoadData"

    ''' <summary>
    ''' LoadDataAll
    ''' </summary>
    ''' <param name="oRefreshType"></param>
    ''' <remarks></remarks>
    Sub LoadDataAll(oRefreshType As Integer) Implements PluginUIInterface.IPlugin.LoadDataAll

        ' Invoke needs a created handle and would fail on a disposed form, so the call is skipped
        ' entirely in those states or before ReturnPlugin has run. Invoke is synchronous, so
        ' parameters finish loading before the main table, and the main table before the graph.
        If oF_SFollow IsNot Nothing AndAlso oF_SFollow.IsHandleCreated AndAlso Not oF_SFollow.Disposing AndAlso Not oF_SFollow.IsDisposed Then
            oF_SFollow.Invoke(oF_SFollow.LoadParameterDelegate)
            ' The host passes an Integer, which is cast to BddMod.RefreshType before being handed
            ' to the delegate.
            oF_SFollow.Invoke(oF_SFollow.LoadMainDelegate, CType(oRefreshType, BddMod.RefreshType))
            oF_SFollow.Invoke(oF_SFollow.LoadGraphDelegate, CType(oRefreshType, BddMod.RefreshType))

        End If

    End Sub

    ''' <summary>
    ''' LoadData1 : Reload Main Table.
    ''' </summary>
    ''' <param name="oRefreshType"></param>
    ''' <remarks></remarks>
    Sub LoadData1(oRefreshType As Integer) Implements PluginUIInterface.IPlugin.LoadData1

        ' Same guard as LoadDataAll, but only parameters and the main table are reloaded; the
        ' graph delegate is not invoked.
        If oF_SFollow IsNot Nothing AndAlso oF_SFollow.IsHandleCreated AndAlso Not oF_SFollow.Disposing AndAlso Not oF_SFollow.IsDisposed Then
            oF_SFollow.Invoke(oF_SFollow.LoadParameterDelegate)
            oF_SFollow.Invoke(oF_SFollow.LoadMainDelegate, CType(oRefreshType, BddMod.RefreshType))

        End If

    End Sub

    ''' <summary>
    ''' LoadData2 : Reload Main and 1 Graph Table.
    ''' </summary>
    ''' <param name="oRefreshType"></param>
    ''' <remarks></remarks>
    Sub LoadData2(oRefreshType As Integer) Implements PluginUIInterface.IPlugin.LoadData2

        ' The body repeats the LoadDataAll sequence exactly: parameters, then main, then graph,
        ' all with the same refresh type.
        If oF_SFollow IsNot Nothing AndAlso oF_SFollow.IsHandleCreated AndAlso Not oF_SFollow.Disposing AndAlso Not oF_SFollow.IsDisposed Then
            oF_SFollow.Invoke(oF_SFollow.LoadParameterDelegate)
            oF_SFollow.Invoke(oF_SFollow.LoadMainDelegate, CType(oRefreshType, BddMod.RefreshType))
            oF_SFollow.Invoke(oF_SFollow.LoadGraphDelegate, CType(oRefreshType, BddMod.RefreshType))

        End If

    End Sub

    ''' <summary>
    ''' LoadDataNo
    ''' </summary>
    ''' <param name="oRefreshType"></param>
    ''' <remarks></remarks>
    Sub LoadDataNo(oRefreshType As Integer) Implements PluginUIInterface.IPlugin.LoadDataNo

    End Sub

#End Region

#Region "ReloadUserInterface"

    ''' <summary>
    ''' ReloadUserInterface
    ''' </summary>
    ''' <remarks></remarks>
    <System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining Or System.Runtime.CompilerServices.MethodImplOptions.NoOptimization)>
    Sub ReloadUserInterface() Implements PluginUIInterface.IPlugin.ReloadUserInterface

        ' Re-applies translation and presentation after a UI change. It covers this plugin's graph
        ' and toolbar first, then every other open graph form reported by the ModificationOccured
        ' plugin, and finally the follow form. Nothing happens until the follow form exists with a
        ' live handle.
        If oF_SFollow IsNot Nothing AndAlso oF_SFollow.IsHandleCreated AndAlso Not oF_SFollow.Disposing AndAlso Not oF_SFollow.IsDisposed Then
            ' The extra Invoke arguments are passed to the delegate in order: the target graph
            ' form, 0 and True, the same values LoadPlugin used.
            oF_SFollow.Invoke(oF_SFollow.oF_SGraph.Translate_F_SGraphDelegate, oF_SFollow.oF_SGraph, 0, True)
            oF_SFollow.Invoke(oF_SFollow.oF_SGraph.Presentation_F_SGraphDelegate, oF_SFollow.oF_SGraph, True)
            ' The ToolGraph's inner form has its own translate and presentation delegates. They
            ' are run through the follow form's Invoke so they execute on its UI thread.
            oF_SFollow.Invoke(oF_SFollow.oF_SGraph.oToolGraph.oF_ToolGraph.Translate_ToolGraphDelegate, oF_SFollow.oF_SGraph.oToolGraph.oF_ToolGraph)
            oF_SFollow.Invoke(oF_SFollow.oF_SGraph.oToolGraph.oF_ToolGraph.Presentation_ToolGraphDelegate, oF_SFollow.oF_SGraph.oToolGraph.oF_ToolGraph)

            ' Calls a static function by name in an assembly found in this plugin's directory,
            ' with no arguments. The result is treated as a Form array, and a Nothing result skips
            ' the loop.
            Dim oResult As System.Object = BddMod.Run_FunctionStaticFromPlugin(System.IO.Path.Combine(BddMod.oPlugin.Info.DirectoryPath, CstInterface_ModificationOccured), CstClassCls_Global, CstFunctionRefreshFormsPluginUsed, Nothing)
            If oResult IsNot Nothing Then
                ' --- Check result ---
                Dim oArray() As System.Windows.Forms.Form = CType(oResult, System.Windows.Forms.Form())
                If oArray IsNot Nothing AndAlso oArray.Length > 0 Then
                    For Each oForm As System.Windows.Forms.Form In oArray
                        ' Forms are matched by their Name string, not by type; only those named
                        ' FollowedSecurityGraphForm are cast to F_SGraph and refreshed.
                        If oForm.Name = FollowedSecurityGraphForm Then
                            Dim oF_SGraph As MainSecurityGraph.F_SGraph = oForm
                            ' Each matching form is refreshed with its own security id and False,
                            ' unlike this plugin's own graph, which used 0 and True above.
                            Dim oSecurityStock As BddMod.SecurityStock = oF_SGraph.strSecurity
                            ' --- Aplly modification of followed security ---
                            oF_SGraph.Invoke(oF_SGraph.Translate_F_SGraphDelegate, oF_SGraph, oSecurityStock.iIdSecurity, False)
                            oF_SGraph.Invoke(oF_SGraph.Presentation_F_SGraphDelegate, oF_SGraph, False)
                            oF_SGraph.Invoke(oF_SGraph.oToolGraph.oF_ToolGraph.Translate_ToolGraphDelegate, oF_SGraph.oToolGraph.oF_ToolGraph)
                            oF_SGraph.Invoke(oF_SGraph.oToolGraph.oF_ToolGraph.Presentation_ToolGraphDelegate, oF_SGraph.oToolGraph.oF_ToolGraph)

                        End If
                    Next

                End If

            End If

            ' The follow form is translated and laid out last, after all graph forms.
            oF_SFollow.Invoke(oF_SFollow.Translate_F_SFollowDelegate, oF_SFollow)
            oF_SFollow.Invoke(oF_SFollow.Presentation_F_SFollowDelegate, oF_SFollow)
        End If

    End Sub

#Region "ReloadDateToday"

    ''' <summary>
    ''' ReloadDateToday
    ''' </summary>
    ''' <remarks></remarks>
    <System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining Or System.Runtime.CompilerServices.MethodImplOptions.NoOptimization)>
    Sub ReloadDateToday() Implements IPlugin.ReloadDateToday

        ' Recomputes the date range so relative periods stay anchored to the current day. Nothing
        ' is recomputed while the second date combo is at its first entry.
        If oF_SFollow IsNot Nothing AndAlso oF_SFollow.IsHandleCreated AndAlso Not oF_SFollow.Disposing AndAlso Not oF_SFollow.IsDisposed Then
            If oF_SFollow.oF_SGraph.ComboDate2.SelectedIndex > 0 Then
                ' This plugin's own graph uses the default min and max values stored in XML, not
                ' the values currently selected in its combos.
                Dim iDateMinDefault As Integer = BddMod.GetXml_KeyInteger(BddMod.XmlDocReference, strTagFGNDateMinDefault, strTagFGND)
                Dim iDateMaxDefault As Integer = BddMod.GetXml_KeyInteger(BddMod.XmlDocReference, strTagFGNDateMaxDefault, strTagFGND)

                ' Get_DateMaxDTP receives both pickers and both period values and updates the
                ' pickers.
                BddMod.Get_DateMaxDTP(oF_SFollow.oF_SGraph.TxtDate1, iDateMinDefault, oF_SFollow.oF_SGraph.TxtDate2, iDateMaxDefault, SecurityManageVariable.bGlobalInProgress, False)

                ' The ModificationOccured plugin is queried for open forms, in the same way as in
                ' ReloadUserInterface.
                Dim oResult As System.Object = BddMod.Run_FunctionStaticFromPlugin(System.IO.Path.Combine(BddMod.oPlugin.Info.DirectoryPath, CstInterface_ModificationOccured), CstClassCls_Global, CstFunctionRefreshFormsPluginUsed, Nothing)
                If oResult IsNot Nothing Then
                    ' --- Check result ---
                    Dim oArray() As System.Windows.Forms.Form = CType(oResult, System.Windows.Forms.Form())
                    If oArray IsNot Nothing AndAlso oArray.Length > 0 Then
                        For Each oForm As System.Windows.Forms.Form In oArray
                            If oForm.Name = FollowedSecurityGraphForm Then
                                Dim _oF_SGraph As MainSecurityGraph.F_SGraph = oForm

                                ' Unlike the embedded graph, each other open graph form is
                                ' recalculated from its own two combo SelectedValue objects, which
                                ' are implicitly converted for the call.
                                BddMod.Get_DateMaxDTP(_oF_SGraph.TxtDate1, _oF_SGraph.ComboDate1.SelectedValue, _oF_SGraph.TxtDate2, _oF_SGraph.ComboDate2.SelectedValue, SecurityManageVariable.bGlobalInProgress, False)

                            End If

                        Next

                    End If

                End If

            End If

        End If

    End Sub

#End Region

#End Region

#Region "ResetData"

    ''' <summary>
    ''' No data is held outside the forms, so the host's reset request is accepted and ignored.
    ''' </summary>
    Sub ResetData() Implements PluginUIInterface.IPlugin.ResetData

    End Sub

#End Region

#Region "ApplyParameters"

    ''' <summary>
    ''' Expected input is ';'-separated entries of the form
    ''' "&lt;section&gt;/&lt;key&gt;=&lt;value&gt;,&lt;key&gt;=&lt;value&gt;". For example,
    ''' "&lt;FGND tag&gt;/&lt;min tag&gt;=30,&lt;stop tag&gt;=2" applies two couples. Entries for
    ''' other sections, or without a '/', are skipped. Any error shows a message box with the stack
    ''' trace instead of propagating.
    ''' </summary>
    Sub ApplyParameters(stParameters As String) Implements IPlugin.ApplyParameters
        Try
            ' Comparing a String with Nothing in VB is the same as comparing with an empty string,
            ' so a Nothing or empty parameter string ends the call without parsing.
            If oF_SFollow IsNot Nothing AndAlso oF_SFollow.IsHandleCreated AndAlso Not oF_SFollow.Disposing AndAlso Not oF_SFollow.IsDisposed AndAlso stParameters <> Nothing AndAlso stParameters <> String.Empty AndAlso stParameters <> String.Empty Then
                Dim stTabParameter As String() = stParameters.Split(";"c)

                ' --- Parameters ---
                For Each stParameter As String In stTabParameter
                    Const Exterior_Split As Integer = 0
                    Const Level_Of_Exterior_Split As Integer = 1
                    ' Only the first two '/'-separated parts are used: index 0 holds the section
                    ' tag and index 1 the couples. Text after a second '/' is ignored.
                    Dim stLevel() As String = stParameter.Split("/"c)

                    Const Tag_Split As Integer = 0
                    ' The section part may carry '|'-separated suffixes; only the text before the
                    ' first '|' is compared with strTagFGND.
                    Dim stTagSplit() As String = stLevel(Exterior_Split).Trim().Split("|"c)
                    If stTagSplit(Tag_Split).Trim() = strTagFGND AndAlso stLevel.Length > Level_Of_Exterior_Split Then
                        Dim stWithoutTag As String = stLevel(Level_Of_Exterior_Split).Trim()
                        Dim stTWT() As String = stWithoutTag.Split(","c)
                        For Each stCouple As String In stTWT
                            ' --- Register each couple TAG-VALUE ---
                            Dim stCoupleSplit() As String = stCouple.Split("="c)
                            ' A couple without '=' is skipped. Text after a second '=' is ignored,
                            ' because only indexes 0 and 1 are read.
                            If stCoupleSplit.Length > 1 Then
                                Const iTagIndex As Integer = 0
                                Const iValueTagIndex As Integer = 1
                                Dim sTag As String = stCoupleSplit(iTagIndex).Trim()
                                If sTag = strTagSelectedDateMin Then
                                    SecurityManageVariable.bGlobalInProgress = True
                                    ' The flag is raised only for the combo assignment. It is
                                    ' lowered before Get_DateMinDTP, which then receives False for
                                    ' it. A non-numeric value makes CInt throw, which goes to the
                                    ' Catch below; couples processed earlier stay applied.
                                    oF_SFollow.oF_SGraph.ComboDate1.SelectedValue = CInt(stCoupleSplit(iValueTagIndex).Trim())
                                    SecurityManageVariable.bGlobalInProgress = False
                                    ' The date pickers are recalculated from the new minimum
                                    ' period value, with the maximum picker passed alongside.
                                    BddMod.Get_DateMinDTP(oF_SFollow.oF_SGraph.TxtDate1, CInt(stCoupleSplit(iValueTagIndex).Trim()), oF_SFollow.oF_SGraph.TxtDate2, SecurityManageVariable.bGlobalInProgress, False)
                                ElseIf sTag = strTagSelectedDateMax Then
                                    ' The second combo is set under the flag, in the same way as
                                    ' the first.
                                    SecurityManageVariable.bGlobalInProgress = True
                                    oF_SFollow.oF_SGraph.ComboDate2.SelectedValue = CInt(stCoupleSplit(iValueTagIndex).Trim())
                                    SecurityManageVariable.bGlobalInProgress = False
                                    ' The maximum date is computed from the current ComboDate1
                                    ' value, so a min-date couple must come before the
                                    ' max-date couple in the string for both to take effect
                                    ' together; ReturnParametersSelected writes them in that
                                    ' order.
                                    BddMod.Get_DateMaxDTP(oF_SFollow.oF_SGraph.TxtDate1, oF_SFollow.oF_SGraph.ComboDate1.SelectedValue, oF_SFollow.oF_SGraph.TxtDate2, CInt(stCoupleSplit(iValueTagIndex).Trim()), SecurityManageVariable.bGlobalInProgress, False)
                                Else
                                    ' Every other tag is applied with the flag raised for the
                                    ' whole Select Case. An unknown tag matches no Case and
                                    ' changes nothing, but still toggles the flag.
                                    SecurityManageVariable.bGlobalInProgress = True
                                    Select Case stCoupleSplit(iTagIndex).Trim()
                                        Case strTagSelectedCombobox
                                            oF_SFollow.oF_SGraph.ToolStripGestionImagesGraphiques.SelectedIndex = CInt(stCoupleSplit(iValueTagIndex).Trim())

                                        Case strTagSelectedCombo
                                            oF_SFollow.oF_SGraph.ToolStripGroupe.SelectedIndex = CInt(stCoupleSplit(iValueTagIndex).Trim())

                                        Case strTagSelectedDatePicker1
                                            ' Dates arrive in the storage format and are parsed
                                            ' with FormatDate_BddToDate. This is the counterpart
                                            ' of the FormatDate_DateToBdd call in
                                            ' ReturnParametersSelected.
                                            oF_SFollow.oF_SGraph.TxtDate1.Value = BddMod.FormatDate_BddToDate(stCoupleSplit(iValueTagIndex).Trim())

                                        Case strTagSelectedDatePicker2
                                            oF_SFollow.oF_SGraph.TxtDate2.Value = BddMod.FormatDate_BddToDate(stCoupleSplit(iValueTagIndex).Trim())

                                        Case strTagSelectedStop
                                            ' The next seven cases mirror the seven parts of
                                            ' Get_GraphCriteria written by
                                            ' ReturnParametersSelected: stop, target, price, MMC,
                                            ' MML and MMS go to ComboClasses and CmbCouleur2 to 6,
                                            ' and GAP goes to CmbCouleur1.
                                            oF_SFollow.oF_SGraph.ComboClasses.SelectedValue = CInt(stCoupleSplit(iValueTagIndex).Trim())

                                        Case strTagSelectedTarget
                                            oF_SFollow.oF_SGraph.CmbCouleur2.SelectedValue = CInt(stCoupleSplit(iValueTagIndex).Trim())

                                        Case CstTSIndicatorDefault_PRICE
                                            oF_SFollow.oF_SGraph.CmbCouleur3.SelectedValue = CInt(stCoupleSplit(iValueTagIndex).Trim())

                                        Case CstTSIndicatorDefault_MMC
                                            oF_SFollow.oF_SGraph.CmbCouleur4.SelectedValue = CInt(stCoupleSplit(iValueTagIndex).Trim())

                                        Case CstTSIndicatorDefault_MML
                                            oF_SFollow.oF_SGraph.CmbCouleur5.SelectedValue = CInt(stCoupleSplit(iValueTagIndex).Trim())

                                        Case CstTSIndicatorDefault_MMS
                                            oF_SFollow.oF_SGraph.CmbCouleur6.SelectedValue = CInt(stCoupleSplit(iValueTagIndex).Trim())

                                        Case CstTSIndicatorDefault_GAP
                                            oF_SFollow.oF_SGraph.CmbCouleur1.SelectedValue = CInt(stCoupleSplit(iValueTagIndex).Trim())

                                        Case CstTSIndicatorDefault_STOP
                                            ' From here the numeric tags map one-to-one onto
                                            ' TxtVariable1 to 12 and TxtUserMax1 to 3, in the same
                                            ' order ReturnParametersSelected reads them.
                                            oF_SFollow.oF_SGraph.TxtVariable1.Value = CInt(stCoupleSplit(iValueTagIndex).Trim())

                                        Case CstTSIndicatorDefault_TARGET
                                            oF_SFollow.oF_SGraph.TxtVariable2.Value = CInt(stCoupleSplit(iValueTagIndex).Trim())

                                        Case CstTSIndicatorDefault_FILMOY
                                            oF_SFollow.oF_SGraph.TxtVariable3.Value = CInt(stCoupleSplit(iValueTagIndex).Trim())

                                        Case CstTSIndicatorDefault_MAREL
                                            oF_SFollow.oF_SGraph.TxtVariable4.Value = CInt(stCoupleSplit(iValueTagIndex).Trim())

                                        Case CstTSIndicatorDefault_DUREE
                                            oF_SFollow.oF_SGraph.TxtVariable5.Value = CInt(stCoupleSplit(iValueTagIndex).Trim())

                                        Case CstTSIndicatorDefault_PER
                                            oF_SFollow.oF_SGraph.TxtVariable6.Value = CInt(stCoupleSplit(iValueTagIndex).Trim())

                                        Case CstTSIndicatorDefault_PmP
                                            oF_SFollow.oF_SGraph.TxtVariable7.Value = CInt(stCoupleSplit(iValueTagIndex).Trim())

                                        Case CstTSIndicatorDefault_VOLMOYPER
                                            oF_SFollow.oF_SGraph.TxtVariable8.Value = CInt(stCoupleSplit(iValueTagIndex).Trim())

                                        Case CstTSIndicatorDefault_IDPROG
                                            oF_SFollow.oF_SGraph.TxtVariable9.Value = CInt(stCoupleSplit(iValueTagIndex).Trim())

                                        Case CstTSIndicatorDefault_IDNAT
                                            oF_SFollow.oF_SGraph.TxtVariable10.Value = CInt(stCoupleSplit(iValueTagIndex).Trim())

                                        Case CstTSIndicatorDefault_VOLMOY
                                            oF_SFollow.oF_SGraph.TxtVariable11.Value = CInt(stCoupleSplit(iValueTagIndex).Trim())

                                        Case CstTSIndicatorDefault_RSI
                                            oF_SFollow.oF_SGraph.TxtVariable12.Value = CInt(stCoupleSplit(iValueTagIndex).Trim())

                                        Case CstTSIndicatorDefault_MACD
                                            oF_SFollow.oF_SGraph.TxtUserMax1.Value = CInt(stCoupleSplit(iValueTagIndex).Trim())

                                        Case CstTSIndicatorDefault_BOLL
                                            oF_SFollow.oF_SGraph.TxtUserMax2.Value = CInt(stCoupleSplit(iValueTagIndex).Trim())

                                        Case CstTSIndicatorDefault_STOCH
                                            oF_SFollow.oF_SGraph.TxtUserMax3.Value = CInt(stCoupleSplit(iValueTagIndex).Trim())

                                    End Select
                                    ' After the loop, the graph view is redisplayed once through
                                    ' its display delegate with Adjusted_Close, rather than once
                                    ' per couple.
                                    SecurityManageVariable.bGlobalInProgress = False

                                End If

                            End If

                        Next

                    End If

                Next

                ' --- Change view without reload data Technical Sheet ---
                oF_SFollow.oF_SGraph.Invoke(oF_SFollow.oF_SGraph.SecurityFollowed_DisplayComboDelegate, oF_SFollow.oF_SGraph, BddMod.PGraphPrice.Adjusted_Close)

            End If

        Catch ex As Exception
            ' The flag is cleared on any failure, so an exception thrown mid-couple does not leave
            ' it raised. The message box uses the section tag as its caption.
            SecurityManageVariable.bGlobalInProgress = False
            BddMod.oMsg.ShowDialog(ex.Message & System.Environment.NewLine & ex.StackTrace, strTagFGND, MessageBoxButtons.OK, MessageBoxIcon.None)

        End Try

    End Sub

#End Region

#Region "ReturnParametersSelected"

    ''' <summary>
    ''' Serialises the current graph settings into the string ApplyParameters reads. It returns an
    ''' empty string when the follow form is not ready or the graph criteria do not split into
    ''' exactly seven parts.
    ''' </summary>
    Function ReturnParametersSelected() As String Implements PluginUIInterface.IPlugin.ReturnParametersSelected

        If oF_SFollow IsNot Nothing AndAlso oF_SFollow.IsHandleCreated AndAlso Not oF_SFollow.Disposing AndAlso Not oF_SFollow.IsDisposed Then
            Dim strGraphDateMin As String
            Dim strGraphDateMax As String
            ' A combo value of 0 means an explicit date, which is written under the date-picker
            ' tag in storage format. Any other value is written under the min tag. For example, a
            ' value of 30 gives "<min tag>=30".
            If CInt(oF_SFollow.oF_SGraph.ComboDate1.SelectedValue) = 0 Then
                strGraphDateMin = strTagSelectedDatePicker1 & "=" & BddMod.FormatDate_DateToBdd(oF_SFollow.oF_SGraph.TxtDate1.Value)

            Else
                strGraphDateMin = strTagSelectedDateMin & "=" & CStr(CInt(oF_SFollow.oF_SGraph.ComboDate1.SelectedValue))

            End If
            ' The maximum date follows the same rule, using the second combo and picker and the
            ' max tag.
            If CInt(oF_SFollow.oF_SGraph.ComboDate2.SelectedValue) = 0 Then
                strGraphDateMax = strTagSelectedDatePicker2 & "=" & BddMod.FormatDate_DateToBdd(oF_SFollow.oF_SGraph.TxtDate2.Value)

            Else
                strGraphDateMax = strTagSelectedDateMax & "=" & CStr(CInt(oF_SFollow.oF_SGraph.ComboDate2.SelectedValue))

            End If

            ' The criteria string is expected to hold seven ';'-separated values. Index 0 is GAP,
            ' indexes 1 and 2 are stop and target, 3 is price, and 4 to 6 are MMC, MML and MMS, as
            ' mapped below.
            Dim strIndicatorSelectedCBL As String = oF_SFollow.oF_SGraph.Get_GraphCriteria(oF_SFollow.oF_SGraph)

            Dim strTsTab As String() = strIndicatorSelectedCBL.Split(";"c)
            If strTsTab.Length = 7 Then
                ' A bound of 50 gives 51 slots, indexes 0 to 50; only the first 26 are filled.
                Dim strParameters(50) As String
                ' The min-date piece comes first so that ApplyParameters sets ComboDate1 before it
                ' computes the maximum date.
                strParameters(0) = strGraphDateMin
                strParameters(1) = ";" & strGraphDateMax
                ' SelectedIndex is an Integer and is converted to text by the & operator. For
                ' example, pieces "A=30", ";B=10" and ";C=2" end up as "<FGND tag>/A=30,B=10,C=2".
                strParameters(2) = ";" & strTagSelectedCombobox & "=" & oF_SFollow.oF_SGraph.ToolStripGestionImagesGraphiques.SelectedIndex
                strParameters(3) = ";" & strTagSelectedCombo & "=" & oF_SFollow.oF_SGraph.ToolStripGroupe.SelectedIndex
                strParameters(4) = ";" & strTagSelectedStop & "=" & strTsTab(1)
                strParameters(5) = ";" & strTagSelectedTarget & "=" & strTsTab(2)
                strParameters(6) = ";" & CstTSIndicatorDefault_PRICE & "=" & strTsTab(3)
                strParameters(7) = ";" & CstTSIndicatorDefault_MMC & "=" & strTsTab(4)
                strParameters(8) = ";" & CstTSIndicatorDefault_MML & "=" & strTsTab(5)
                strParameters(9) = ";" & CstTSIndicatorDefault_MMS & "=" & strTsTab(6)

                strParameters(10) = ";" & CstTSIndicatorDefault_GAP & "=" & strTsTab(0)
                ' CInt rounds the control value to the nearest whole number, with halves going to
                ' the even neighbour: 2.5 becomes 2 and 3.5 becomes 4.
                strParameters(11) = ";" & CstTSIndicatorDefault_STOP & "=" & CInt(oF_SFollow.oF_SGraph.TxtVariable1.Value)
                strParameters(12) = ";" & CstTSIndicatorDefault_TARGET & "=" & CInt(oF_SFollow.oF_SGraph.TxtVariable2.Value)
                strParameters(13) = ";" & CstTSIndicatorDefault_FILMOY & "=" & CInt(oF_SFollow.oF_SGraph.TxtVariable3.Value)
                strParameters(14) = ";" & CstTSIndicatorDefault_MAREL & "=" & CInt(oF_SFollow.oF_SGraph.TxtVariable4.Value)
                strParameters(15) = ";" & CstTSIndicatorDefault_DUREE & "=" & CInt(oF_SFollow.oF_SGraph.TxtVariable5.Value)
                strParameters(16) = ";" & CstTSIndicatorDefault_PER & "=" & CInt(oF_SFollow.oF_SGraph.TxtVariable6.Value)
                strParameters(17) = ";" & CstTSIndicatorDefault_PmP & "=" & CInt(oF_SFollow.oF_SGraph.TxtVariable7.Value)
                strParameters(18) = ";" & CstTSIndicatorDefault_VOLMOYPER & "=" & CInt(oF_SFollow.oF_SGraph.TxtVariable8.Value)
                strParameters(19) = ";" & CstTSIndicatorDefault_IDPROG & "=" & CInt(oF_SFollow.oF_SGraph.TxtVariable9.Value)
                strParameters(20) = ";" & CstTSIndicatorDefault_IDNAT & "=" & CInt(oF_SFollow.oF_SGraph.TxtVariable10.Value)
                strParameters(21) = ";" & CstTSIndicatorDefault_VOLMOY & "=" & CInt(oF_SFollow.oF_SGraph.TxtVariable11.Value)
                strParameters(22) = ";" & CstTSIndicatorDefault_RSI & "=" & CInt(oF_SFollow.oF_SGraph.TxtVariable12.Value)
                strParameters(23) = ";" & CstTSIndicatorDefault_MACD & "=" & CInt(oF_SFollow.oF_SGraph.TxtUserMax1.Value)
                strParameters(24) = ";" & CstTSIndicatorDefault_BOLL & "=" & CInt(oF_SFollow.oF_SGraph.TxtUserMax2.Value)
                strParameters(25) = ";" & CstTSIndicatorDefault_STOCH & "=" & CInt(oF_SFollow.oF_SGraph.TxtUserMax3.Value)

                ' Each piece after the first carries its own leading ';', so they are joined
                ' with no separator. Slots 26..50 are never set and contribute nothing. The ';'
                ' are then turned into ',' and the section tag is prefixed, as ApplyParameters
                ' expects.
                Return strTagFGND & "/" & Join(strParameters, String.Empty).Replace(";"c, ","c)

            End If

            ' Reached when the criteria string does not have exactly seven parts.
            Return String.Empty

        End If

        ' Reached when the follow form is missing, has no handle, or is being disposed.
        Return String.Empty

    End Function

#End Region

#Region "ReturnParametersSaved"

    ''' <summary>
    ''' Returns a single shared value whatever iIndexOfSubPlugin is, so every index sees the same
    ''' saved string.
    ''' </summary>
    Function ReturnParametersSaved(iIndexOfSubPlugin As Integer) As String Implements PluginUIInterface.IPlugin.ReturnParametersSaved

        Return SecurityManageSetting.stParametersSaved

    End Function

#End Region

#Region "DefineParametersSaved"

    ''' <summary>
    ''' The string is stored in the shared setting and overwrites any previous value for all
    ''' indexes.
    ''' </summary>
    Sub DefineParametersSaved(iIndexOfSubPlugin As Integer, stParameters As String) Implements PluginUIInterface.IPlugin.DefineParametersSaved

        SecurityManageSetting.stParametersSaved = stParameters

    End Sub

#End Region

#Region "ReturnSelectedItem"

    Function ReturnSelectedItem() As Object Implements PluginUIInterface.IPlugin.ReturnSelectedItem

        ' The first control in Split_S_Followed2.Panel2 is cast to a TreeGridView, so another
        ' control type in that slot would make the cast throw. An empty panel returns Nothing.
        If oF_SFollow IsNot Nothing AndAlso oF_SFollow.IsHandleCreated AndAlso Not oF_SFollow.Disposing AndAlso Not oF_SFollow.IsDisposed AndAlso oF_SFollow.Split_S_Followed2.Panel2.Controls.Count > 0 Then
            Dim oTreeGridView As AdvancedDataGridView.TreeGridView = CType(oF_SFollow.Split_S_Followed2.Panel2.Controls(0), AdvancedDataGridView.TreeGridView)
            If oTreeGridView.SelectedRows.Count = 0 Then Return Nothing
            ' Only the first selected row is used, and it must be a TreeGridNode. Its Tag is
            ' returned cast to BddMod.TSTag.
            Dim node As AdvancedDataGridView.TreeGridNode = CType(oTreeGridView.SelectedRows(0), AdvancedDataGridView.TreeGridNode)

            Return CType(node.Tag, BddMod.TSTag)

        End If

        Return Nothing

    End Function

#End Region

#Region "ReturnCheckedItem"

    ''' <summary>
    ''' Always returns Nothing and leaves the ByRef argument unchanged.
    ''' </summary>
    Function ReturnCheckedItem(ByRef stReturnDataInLevelChecked As String) As Object Implements PluginUIInterface.IPlugin.ReturnCheckedItem

        ' --- Return data check ---
        Return Nothing

    End Function

#End Region

#Region "ReturnAllItems"

    ''' <summary>
    ''' Uses the same guard and control lookup as ReturnSelectedItem, but returns the grid's Nodes
    ''' collection rather than one tag.
    ''' </summary>
    Function ReturnAllItems() As Object Implements PluginUIInterface.IPlugin.ReturnAllItems

        If oF_SFollow IsNot Nothing AndAlso oF_SFollow.IsHandleCreated AndAlso Not oF_SFollow.Disposing AndAlso Not oF_SFollow.IsDisposed AndAlso oF_SFollow.Split_S_Followed2.Panel2.Controls.Count > 0 Then
            Dim oTreeGridView As AdvancedDataGridView.TreeGridView = CType(oF_SFollow.Split_S_Followed2.Panel2.Controls(0), AdvancedDataGridView.TreeGridView)

            Return oTreeGridView.Nodes

        End If

        Return Nothing

    End Function

#End Region

#Region "ReturnControlOfItems"

    ''' <summary>
    ''' Returns the tree grid control itself, found the same way, or Nothing when the panel is empty
    ''' or the form is not ready.
    ''' </summary>
    Function ReturnControlOfItems() As Object Implements IPlugin.ReturnControlOfItems

        If oF_SFollow IsNot Nothing AndAlso oF_SFollow.IsHandleCreated AndAlso Not oF_SFollow.Disposing AndAlso Not oF_SFollow.IsDisposed AndAlso oF_SFollow.Split_S_Followed2.Panel2.Controls.Count > 0 Then
            Dim oTreeGridView As AdvancedDataGridView.TreeGridView = CType(oF_SFollow.Split_S_Followed2.Panel2.Controls(0), AdvancedDataGridView.TreeGridView)

            Return oTreeGridView

        End If

        Return Nothing

    End Function

#End Region

#Region "ReturnNamesOfFormsDependingHolder"

    ''' <summary>
    ''' An empty string means no dependent form names are reported to the host.
    ''' </summary>
    Function ReturnNamesOfFormsDependingHolder() As String Implements PluginUIInterface.IPlugin.ReturnNamesOfFormsDependingHolder

        Return String.Empty

    End Function

#End Region

#Region "ReturnIndexAndDisplayNamesOfSubPlugin"

    ''' <summary>
    ''' An empty string means no sub-plugins are listed; SelectSubMainPlugin below is
    ''' correspondingly a no-op.
    ''' </summary>
    Function ReturnIndexAndDisplayNamesOfSubPlugin() As String Implements PluginUIInterface.IPlugin.ReturnIndexAndDisplayNamesOfSubPlugin

        Return String.Empty

    End Function

    Sub SelectSubMainPlugin(iIndexOfSubPlugin As Integer) Implements PluginUIInterface.IPlugin.SelectSubMainPlugin

    End Sub

#End Region

#Region "ReturnRanking"

    ''' <summary>
    ''' Returns a fixed tag constant; it does not depend on any form state.
    ''' </summary>
    Function ReturnRanking() As String Implements PluginUIInterface.IPlugin.ReturnRanking

        Return strTagSecurityGraphRanking

    End Function

#End Region

#Region "ReturnPluginSelectToShow"

    ''' <summary>
    ''' Also a fixed constant, available even before ReturnPlugin has built the UI.
    ''' </summary>
    Function ReturnPluginSelectToShow() As String Implements PluginUIInterface.IPlugin.ReturnPluginSelectToShow

        Return strTagSecurityGrahPluginListSelected

    End Function

#End Region

#Region "ReturnMultiModeTicking"

    ''' <summary>
    ''' Reports single-mode only, so ApplyMultiModeTicking below ignores its arguments.
    ''' </summary>
    Function ReturnMultiModeTicking() As Boolean Implements IPlugin.ReturnMultiModeTicking

        Return False

    End Function

    Sub ApplyMultiModeTicking(oMultiOrSingleMode As Integer, oParameter As Object) Implements IPlugin.ApplyMultiModeTicking

    End Sub

#End Region

#Region "ReturnTablesBddAssociated"

    ''' <summary>
    ''' Returns the one table name constant associated with this plugin.
    ''' </summary>
    Function ReturnTablesBddAssociated() As String Implements PluginUIInterface.IPlugin.ReturnTablesBddAssociated

        Return TableBdd_SecurityGraphlist

    End Function

#End Region

#Region "OpenForm1"

    ''' <summary>
    ''' No form is opened for this entry point.
    ''' </summary>
    Function OpenForm1(ByVal oOpeningType As Object, ByVal oHandleParent As IntPtr, ByVal Arg() As Object) As Object Implements PluginUIInterface.IPlugin.OpenForm1

        Return Nothing

    End Function

#End Region

#Region "OpenForm2"

    ''' <summary>
    ''' 
    ''' </summary>
    ''' <param name="oOpeningType"></param>
    ''' <param name="oHandleParent"></param>
    ''' <param name="Arg"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining Or System.Runtime.CompilerServices.MethodImplOptions.NoOptimization)>
    Function OpenForm2(ByVal oOpeningType As Object, ByVal oHandleParent As IntPtr, ByVal Arg() As Object) As Object Implements PluginUIInterface.IPlugin.OpenForm2

        ' Opens the F_CG form, or brings it forward if it already exists, and always returns
        ' Nothing. Any exception is reported in a message box rather than passed on.
        Try
            Dim iDemande As F_CG
            Dim oResult As System.Object

            ' The ModificationOccured plugin is asked, by function name and with CstF_CG as
            ' argument, for the handle of an already-open F_CG.
            oResult = BddMod.Run_FunctionStaticFromPlugin(System.IO.Path.Combine(BddMod.oPlugin.Info.DirectoryPath, CstInterface_ModificationOccured), CstClassCls_Global, CstFunction_GetF_CG, New Object() {CstF_CG})
            ' Converting a Nothing result to IntPtr yields IntPtr.Zero in VB, so a Nothing result
            ' also leads to creating a new form.
            If CType(oResult, IntPtr) = IntPtr.Zero Then
                ' --- Initialize a demand for Display F_CG_ModifyFollowedInList Form ---
                iDemande = New F_CG
                ' The host's parent handle is assigned before Open, so the new form is opened with
                ' it already set.
                iDemande.oHandleParent = oHandleParent
                iDemande.Open()

            Else
                ' --- Calc Form F_CG_ModifyFollowedInList has already been opened. ---
                oResult = BddMod.Run_FunctionStaticFromPlugin(System.IO.Path.Combine(BddMod.oPlugin.Info.DirectoryPath, CstInterface_ModificationOccured), CstClassCls_Global, CstFunction_SetF_CG, New Object() {CType(oResult, IntPtr)})
                ' With an existing handle, a second function returns the matching form, which is
                ' then selected. A Nothing result selects nothing.
                If oResult IsNot Nothing Then
                    ' --- Check result ---
                    CType(oResult, System.Windows.Forms.Form).Select()
                End If

            End If

            Return Nothing

        Catch expt_Ouv As System.Exception
            ' Reports the message and stack trace with the section tag as caption, then returns
            ' Nothing as on success.
            BddMod.oMsg.ShowDialog(expt_Ouv.Message & System.Environment.NewLine & expt_Ouv.StackTrace, strTagFGND, MessageBoxButtons.OK, MessageBoxIcon.None)
            Return Nothing

        End Try

    End Function

#End Region

#Region "OpenForm3"

    ''' <summary>
    ''' No form is opened for this entry point.
    ''' </summary>
    Function OpenForm3(ByVal oOpeningType As Object, ByVal oHandleParent As IntPtr, ByVal Arg() As Object) As Object Implements PluginUIInterface.IPlugin.OpenForm3

        Return Nothing

    End Function

#End Region

#Region "ChangeCursor"

    ''' <summary>
    ''' The cursor request is accepted and ignored.
    ''' </summary>
    Sub ChangeCursor(bExistCursor As Boolean) Implements PluginUIInterface.IPlugin.ChangeCursor

    End Sub

#End Region

#Region "ReturnValue"

    ''' <summary>
    ''' No value is provided for any case or argument.
    ''' </summary>
    Function ReturnValue(Optional ByVal iCase As Integer = 0, Optional ByVal Arg() As Object = Nothing) As Object Implements IPlugin.ReturnValue

        Return Nothing

    End Function

#End Region

#Region "ReturnControl"

    ''' <summary>
    ''' No control is provided for any case.
    ''' </summary>
    Function ReturnControl(Optional ByVal iCase As Integer = 0) As Object Implements IPlugin.ReturnControl

        Return Nothing

    End Function

#End Region

#Region "ReturnIndexOfColumnsCollectionToApply"

    ''' <summary>
    ''' Always returns a two-element array whose elements are both 1.
    ''' </summary>
    Function ReturnIndexOfColumnsCollectionToApply() As Integer() Implements PluginUIInterface.IPlugin.ReturnIndexOfColumnsCollectionToApply

        Return {1, 1}

    End Function

#End Region

#End Region

End Class
