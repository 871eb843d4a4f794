' Handles the menu, toolbar and chart events of a security graph form. Most handlers branch on
' bMainForm. When it is True, options are read from and saved to the XML configuration through
' BddMod under stPlugInFollowupName, and the target grid is the TreeGridView that sits first in
' Split_S_Followed2.Panel2 of the parent F_SFollow form. When it is False, instance Boolean fields
' replace those XML flags. Column, print and linked-form dialogs are reached through the option
' plug-in assembly in the application directory, called by function or sub name. Most handlers
' catch exceptions and show the message and stack trace in a dialog.
Imports GesFineBdd
Imports MainSecurityGraph.myNameSpace
Partial Public Class F_SGraph
    Inherits System.Windows.Forms.Form

#Region "Variable"

    ''' <summary>
    ''' Zoom-focus flag used instead of the XML KeyGraph_Options_ZoomFocus value when bMainForm is
    ''' False. It sets the restore item's check state and is passed to RestaureGraph and
    ''' ShowHideTips.
    ''' </summary>
    Private bSecurityFollowedZoomFocus As Boolean

#End Region

#Region "Event"

    ''' <summary>
    ''' Saves CmbCouleur1's selected index under stFollowupDisplayVariations, then has the parent
    ''' form rebuild its followed-security grid with a Reinitialize refresh. While
    ''' SecurityManageVariable.bGlobalInProgress is set, a change is neither saved nor reloaded.
    ''' </summary>
    Private Sub rbtFollowUpDisplayVariations_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs)
        Try
            If bMainForm AndAlso Not SecurityManageVariable.bGlobalInProgress Then
                Call BddMod.SetXml_KeyValue(stFollowupDisplayVariations, CmbCouleur1.SelectedIndex, stPlugInFollowupName)
                ' ParentForm is implicitly narrowed to F_SFollow. A parent of another type fails
                ' the conversion, and a missing parent fails on the next call; the Catch reports
                ' either case.
                Dim oForm As F_SFollow = ParentForm
                Call oForm.SecurityFollowedGridLoadBuild(strSecurity, BddMod.RefreshType.Reinitialize, True)
            End If
        Catch ex As Exception
            Call BddMod.oMsg.ShowDialog(ex.Message + Environment.NewLine + ex.StackTrace, stPlugInFollowupName, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub


    ''' <summary>
    ''' Builds two column-setting descriptors for the option plug-in's column form. Key 0 covers the
    ''' parent's market tree grid, stored under KeyBoardQuoticity. Key 1 covers dgv_Donnees, stored
    ''' under KeyTasks. Each descriptor carries its board title, its live column collection and its
    ''' currently saved setting string.
    ''' </summary>
    Private Sub mnuDisplayColumnSetting_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs)
        Try
            If bMainForm Then
                Dim oForm As F_SFollow = ParentForm
                Dim oList As New SortedList

                Dim oPliConfigPanelV As New BddMod.ListColumns()
                oPliConfigPanelV.stPluginName = stPlugInFollowupName
                oPliConfigPanelV.stBoardName = BddMod.oRM.GetString("Market")
                ' Controls(0) is read without a count check, so an empty Panel2 throws here and
                ' the Catch reports it.
                oPliConfigPanelV.oColumns = {DirectCast(oForm.Split_S_Followed2.Panel2.Controls(0), AdvancedDataGridView.TreeGridView).Columns}
                oPliConfigPanelV.stKeyRegistry = KeyBoardQuoticity
                oPliConfigPanelV.stColumnSetting = GesFineBdd.BddMod.GetXml_KeyString(XmlDocReference, KeyBoardQuoticity, stPlugInFollowupName)
                oPliConfigPanelV.iColumnBeginIndexAlwaysInvisible = -1
                oList.Add(0, oPliConfigPanelV)

                ' The same oPliConfigPanelV variable is refilled with the task-grid values before
                ' being added under key 1.
                oPliConfigPanelV.stBoardName = BddMod.oRM.GetString("btTask")
                oPliConfigPanelV.oColumns = {dgv_Donnees.Columns}
                oPliConfigPanelV.stKeyRegistry = KeyTasks
                oPliConfigPanelV.stColumnSetting = BddMod.GetXml_KeyString(XmlDocReference, KeyTasks, stPlugInFollowupName)
                oPliConfigPanelV.iColumnBeginIndexAlwaysInvisible = -1
                oList.Add(1, oPliConfigPanelV)


                ' The argument array holds, in order, this form's handle as owner, the sorted list
                ' of descriptors, and 0.
                Call BddMod.Run_SubStaticFromPlugin(IO.Path.Combine(My.Application.Info.DirectoryPath, stPlugInOptionName), stGetModuleOption, stSetOptionColumnForm, {Me.Handle, oList, 0})
            End If
        Catch ex As Exception
            Call BddMod.oMsg.ShowDialog(ex.Message + Environment.NewLine + ex.StackTrace, stPlugInFollowupName, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Resets both grids to their default column layouts: ColumnDefault.SP for dgv_Donnees and
    ''' ColumnDefault.TS for the parent's tree grid. For each grid the default is written to XML
    ''' first, then applied to the live columns. When Panel2 holds no control, the TS default is
    ''' still saved but not applied.
    ''' </summary>
    Private Sub DisplayColumnSetting_Click(ByVal sender As Object, ByVal e As EventArgs)
        Try
            If bMainForm Then
                Call BddMod.SetXml_KeyValue(KeyTasks, ColumnDefault.SP, stPlugInFollowupName)
                Call BddMod.DGV_Apply_DisplayColumn(dgv_Donnees.Columns, ColumnDefault.SP, SecurityManageVariable.bGlobalInProgress)

                Dim oForm As F_SFollow = ParentForm
                Call BddMod.SetXml_KeyValue(KeyBoardQuoticity, ColumnDefault.TS, stPlugInFollowupName)
                If oForm.Split_S_Followed2.Panel2.Controls.Count > 0 Then
                    Call BddMod.DGV_Apply_DisplayColumn(DirectCast(oForm.Split_S_Followed2.Panel2.Controls(0), AdvancedDataGridView.TreeGridView).Columns, ColumnDefault.TS, SecurityManageVariable.bGlobalInProgress)
                End If
            End If
        Catch ex As Exception
            Call BddMod.oMsg.ShowDialog(ex.Message + Environment.NewLine + ex.StackTrace, stPlugInFollowupName, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub


    ''' <summary>
    ''' Delegates straight to BddMod.Run_Calc. There is no exception handling here, so errors
    ''' propagate to the caller.
    ''' </summary>
    Private Sub Graph_Create(ByVal sender As Object, ByVal e As EventArgs)
        Call BddMod.Run_Calc()
    End Sub

    ''' <summary>
    ''' Runs each time the print menu is about to drop down. It syncs the title box with the
    ''' selected bookmark, then loads the print profile items into TSMI_FermerGraphique using the
    ''' last profile string returned by the option plug-in.
    ''' </summary>
    Private Sub PrintMenu_DropDownOpening(ByVal sender As Object, ByVal e As EventArgs)
        Try
            If bMainForm Then
                If BddMod.stNameOfSelectedBookmark <> String.Empty Then
                    'Recup titre menu
                    If Not ToolStripTextBox6.Text.StartsWith(BddMod.stNameOfSelectedBookmark) Then
                        ' The title is replaced only when it does not already start with the
                        ' bookmark name, so a user suffix is kept. With bookmark "Bank", the text
                        ' "Bank Q3" stays, while "Old" becomes "Bank".
                        ToolStripTextBox6.Text = BddMod.stNameOfSelectedBookmark
                    End If
                End If
                ' If the plug-in returns Nothing, calling ToString throws, and the Catch below
                ' reports it.
                Dim SelectionPrinting As String = BddMod.Run_FunctionStaticFromPlugin(IO.Path.Combine(My.Application.Info.DirectoryPath, stPlugInOptionName), stGetOptionsLast, stGetPrintProfiles, Nothing).ToString 'rajout .tostring pour résoudre déclaration implicite de Object()
                Call BddMod.PrintingProfiles_LoadItem(TSMI_FermerGraphique, SelectionPrinting)
            End If
        Catch ex As Exception
            Call BddMod.oMsg.ShowDialog(ex.Message + Environment.NewLine + ex.StackTrace, stPlugInFollowupName, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the option plug-in's print page-setup form for the tree grid. It passes the owner
    ''' handle, the last print profile, that profile's display name, the grid's columns and the
    ''' profile checked in TSMI_FermerGraphique. Nothing happens when Panel2 is empty.
    ''' </summary>
    Private Sub Control_print(ByVal sender As Object, ByVal e As EventArgs)
        Try
            If bMainForm Then
                Dim oForm As F_SFollow = ParentForm
                If oForm.Split_S_Followed2.Panel2.Controls.Count > 0 Then
                    Dim SelectionPrinting As String = BddMod.Run_FunctionStaticFromPlugin(IO.Path.Combine(My.Application.Info.DirectoryPath, stPlugInOptionName), stGetOptionsLast, stGetPrintProfiles, Nothing).ToString 'rajout .tostring pour résoudre déclaration implicite de Object()
                    Dim ostPckName As String = BddMod.Get_PluginNameDisplay(SelectionPrinting)
                    Call BddMod.Run_SubStaticFromPlugin(IO.Path.Combine(My.Application.Info.DirectoryPath, stPlugInOptionName), stGetModuleOption, stPrintGridPageSetupForm, {Me.Handle, SelectionPrinting, ostPckName, DirectCast(oForm.Split_S_Followed2.Panel2.Controls(0), AdvancedDataGridView.TreeGridView).Columns, BddMod.PrintingProfiles_GetItemChecked(TSMI_FermerGraphique)})
                End If
            End If
        Catch ex As Exception
            Call BddMod.oMsg.ShowDialog(ex.Message + Environment.NewLine + ex.StackTrace, stPlugInFollowupName, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    Private Sub PageSetup_Click(ByVal sender As Object, ByVal e As EventArgs)
        Try
            If bMainForm Then
                ' Uses the shared print helper held by BddMod rather than anything specific to
                ' this form.
                BddMod.oPrintGrid.PageSetup()
            End If
        Catch ex As Exception
            Call BddMod.oMsg.ShowDialog(ex.Message + Environment.NewLine + ex.StackTrace, stPlugInFollowupName, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Previews the tree grid with the shared print helper. The title defaults to the profile's
    ''' display name, but any non-empty title box text replaces it after trimming.
    ''' </summary>
    Private Sub Preview_Click(ByVal sender As Object, ByVal e As EventArgs)
        Try
            If bMainForm Then
                Dim oForm As F_SFollow = ParentForm
                If oForm.Split_S_Followed2.Panel2.Controls.Count > 0 Then
                    Dim SelectionPrinting As String = BddMod.Run_FunctionStaticFromPlugin(IO.Path.Combine(My.Application.Info.DirectoryPath, stPlugInOptionName), stGetOptionsLast, stGetPrintProfiles, Nothing).ToString 'rajout .tostring pour résoudre déclaration implicite de Object()
                    Dim ostPckName As String = BddMod.Get_PluginNameDisplay(SelectionPrinting)
                    ' The emptiness test runs before Trim. So "  Bank " becomes "Bank", while text
                    ' made only of spaces passes the test and yields an empty title.
                    If ToolStripTextBox6.Text <> String.Empty Then ostPckName = ToolStripTextBox6.Text.Trim
                    BddMod.oPrintGrid.PrintPreview(ostPckName, {DirectCast(oForm.Split_S_Followed2.Panel2.Controls(0), AdvancedDataGridView.TreeGridView)}, BddMod.DGVType.Standard, BddMod.PrintingProfiles_GetItemChecked(TSMI_FermerGraphique), Nothing, Nothing)
                End If
            End If
        Catch ex As Exception
            Call BddMod.oMsg.ShowDialog(ex.Message + Environment.NewLine + ex.StackTrace, stPlugInFollowupName, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Same flow as Preview_Click, including the title rule, but it prints directly through
    ''' PrintRun instead of showing a preview.
    ''' </summary>
    Private Sub Run_Click(ByVal sender As Object, ByVal e As EventArgs)
        Try
            If bMainForm Then
                Dim oForm As F_SFollow = ParentForm
                If oForm.Split_S_Followed2.Panel2.Controls.Count > 0 Then
                    Dim SelectionPrinting As String = BddMod.Run_FunctionStaticFromPlugin(IO.Path.Combine(My.Application.Info.DirectoryPath, stPlugInOptionName), stGetOptionsLast, stGetPrintProfiles, Nothing).ToString 'rajout .tostring pour résoudre déclaration implicite de Object()
                    Dim ostPckName As String = BddMod.Get_PluginNameDisplay(SelectionPrinting)
                    If ToolStripTextBox6.Text <> String.Empty Then ostPckName = ToolStripTextBox6.Text.Trim
                    BddMod.oPrintGrid.PrintRun(ostPckName, {DirectCast(oForm.Split_S_Followed2.Panel2.Controls(0), AdvancedDataGridView.TreeGridView)}, BddMod.DGVType.Standard, BddMod.PrintingProfiles_GetItemChecked(TSMI_FermerGraphique), Nothing, Nothing)
                End If
            End If
        Catch ex As Exception
            Call BddMod.oMsg.ShowDialog(ex.Message + Environment.NewLine + ex.StackTrace, stPlugInFollowupName, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Keeps a single F_CG instance registered under F_CG.stNamestSGraph. The option plug-in is
    ''' asked for the handle of that instance. If no handle comes back, a new F_CG is created with
    ''' this form as parent handle and opened. Otherwise the existing form is looked up by its
    ''' handle and selected.
    ''' </summary>
    Public Sub TS_CG(ByVal oHandleSource As IntPtr)
        Try
            Dim hPlugin As Object = BddMod.Run_FunctionStaticFromPlugin(IO.Path.Combine(My.Application.Info.DirectoryPath, stPlugInOptionName), stGetModuleOption, stIdMainForm, {F_CG.stNamestSGraph})
            ' A Nothing result converts to IntPtr.Zero, so both Nothing and a zero handle lead to
            ' creating a new form.
            If CType(hPlugin, IntPtr) = Nothing Then
                Dim [oF] As New F_CG
                [oF].oHandleParent = Me.Handle
                [oF].Open()
            Else
                Dim oMyD As Object = BddMod.Run_FunctionStaticFromPlugin(IO.Path.Combine(My.Application.Info.DirectoryPath, stPlugInOptionName), stGetModuleOption, stSelectItemForm, {CType(hPlugin, IntPtr)})
                ' When the lookup by handle returns Nothing, no form is selected and no new one is
                ' created.
                If oMyD IsNot Nothing Then CType(oMyD, Form).Select()
            End If
        Catch ex As Exception
            Call BddMod.oMsg.ShowDialog(ex.Message + Environment.NewLine + ex.StackTrace, stPlugInFollowupName, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    Public Sub TS_Alert()
        Try
            ' An iIdSecurity of 0 or less means no security is assigned, and the user gets an
            ' information message instead of the alert form.
            If strSecurity.iIdSecurity > 0 Then
                Dim oMy As PluginUIInterface.IPlugin = BddMod.Get_Plugin(stPlugInSecurityAlertName, True)
                ' Opens the alert plug-in's main form owned by this form, passing the current
                ' security structure and the Quoticity item.
                oMy.OpenForm1(BddMod.FormType.Main, Me.Handle, {strSecurity, BddMod.SItem.Quoticity, Nothing})
            Else
                BddMod.oMsg.ShowDialog(BddMod.oRM.GetString("msgNoValueAffected"), BddMod.oRM.GetString("Market"), MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Catch ex As Exception
            Call BddMod.oMsg.ShowDialog(ex.Message + Environment.NewLine + ex.StackTrace, stPlugInFollowupName, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Event-signature overload, so a menu click and a direct call run the same public TS_Alert
    ''' logic.
    ''' </summary>
    Private Sub TS_Alert(ByVal sender As Object, ByVal e As EventArgs)
        TS_Alert()
    End Sub

    ''' <summary>
    ''' Runs each time the context menu opens. The image-management and save-image items are enabled
    ''' only while dgv_Donnees has at least one selected row. e is never cancelled, so the menu
    ''' always opens.
    ''' </summary>
    Private Sub ContextMenuTab_Popup(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs)
        Try
            If dgv_Donnees.SelectedRows.Count > 0 Then
                Me.ToolStripGestionImagesGraphiques.Enabled = True
                Me.TSMI_SauvegardeImage.Enabled = True
            Else
                Me.ToolStripGestionImagesGraphiques.Enabled = False
                Me.TSMI_SauvegardeImage.Enabled = False
            End If
        Catch ex As Exception
            Call BddMod.oMsg.ShowDialog(ex.Message + Environment.NewLine + ex.StackTrace, stPlugInFollowupName, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    Private Sub ContextMenuTab_Closed(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripDropDownClosedEventArgs)
        ' Processes pending window messages as soon as the context menu has closed.
        System.Windows.Forms.Application.DoEvents()
    End Sub

    Private Sub TS_CG(ByVal sender As Object, ByVal e As EventArgs)
        ' Event-signature overload that forwards this form's own handle as the source.
        TS_CG(Me.Handle)
    End Sub
#End Region

#Region "ZedGraph"

    'ajout graphMenu
    Private Sub ZedControlIndicator_ContextMenuBuilder(ByVal sender As ZedGraph.ZedGraphControl, ByVal menuStrip As ContextMenuStrip, ByVal mousePt As Point, ByVal DataState As ZedGraph.ZedGraphControl.ContextMenuObjectState)
        ' BddMod.Graph_ContextMenu fills the standard items first. Four toggles are then inserted
        ' at fixed positions 6 to 9, so the strip must already hold at least six items or Insert
        ' throws. Each toggle is checked from the XML flag when bMainForm is True, and from the
        ' matching instance field otherwise.
        Try
            Call BddMod.Graph_ContextMenu(menuStrip, BddMod.oIcon.ImageList_graphmenu, stMSZedControlIndicator)
            Dim oToolStripItem As ToolStripItem

            '-> restore graph
            Dim mnuAutoScale As New ToolStripMenuItem
            mnuAutoScale.Name = "mnuAutoScale"
            mnuAutoScale.Text = BddMod.oRM.GetString("ChartRestoreGraph")
            mnuAutoScale.Image = BddMod.oIcon.ImageList_graphmenu.Images("10")
            ' Example: in a secondary form (bMainForm False) with bSecurityFollowedZoomFocus True,
            ' the item is checked whatever the XML says. Clicking it is wired to
            ' ShowHideTips_Click.
            If (bMainForm AndAlso BddMod.GetXml_KeyBoolean(XmlDocReference, KeyGraph_Options_ZoomFocus, stPlugInFollowupName)) OrElse (Not bMainForm AndAlso bSecurityFollowedZoomFocus) Then
                mnuAutoScale.CheckState = CheckState.Checked
            Else
                mnuAutoScale.CheckState = CheckState.Unchecked
            End If
            menuStrip.Items.Insert(6, mnuAutoScale)
            ' Items(name) returns the item just inserted, found by the Name set above. The handler
            ' is attached to that item.
            oToolStripItem = menuStrip.Items("mnuAutoScale")
            AddHandler oToolStripItem.Click, AddressOf ShowHideTips_Click

            Dim mnuDisplayStep As New ToolStripMenuItem
            mnuDisplayStep.Name = "mnuDisplayStep"
            mnuDisplayStep.Text = BddMod.oRM.GetString("cdGraphDisplayStep")
            mnuDisplayStep.Image = BddMod.oIcon.ImageList_graphmenu.Images("4")
            If (bMainForm AndAlso BddMod.GetXml_KeyBoolean(XmlDocReference, stGraphFollowupDisplayStep, stPlugInFollowupName)) OrElse (Not bMainForm AndAlso bSecurityFollowedShowStep) Then
                mnuDisplayStep.CheckState = CheckState.Checked
            Else
                mnuDisplayStep.CheckState = CheckState.Unchecked
            End If
            menuStrip.Items.Insert(7, mnuDisplayStep)
            oToolStripItem = menuStrip.Items("mnuDisplayStep")
            AddHandler oToolStripItem.Click, AddressOf DisplayStep_Click

            Dim mnuAlert As New ToolStripMenuItem
            mnuAlert.Name = "mnuAlert"
            mnuAlert.Text = BddMod.oRM.GetString("sdGraphAlert")
            mnuAlert.Image = BddMod.oIcon.ImageList_generic.Images(sdGraphAlert.ToString)
            If (bMainForm AndAlso BddMod.GetXml_KeyBoolean(XmlDocReference, stGraphFollowupDisplayAlert, stPlugInFollowupName)) OrElse (Not bMainForm AndAlso bSecurityFollowedShowAlert) Then
                mnuAlert.CheckState = CheckState.Checked
            Else
                mnuAlert.CheckState = CheckState.Unchecked
            End If
            menuStrip.Items.Insert(8, mnuAlert)
            oToolStripItem = menuStrip.Items("mnuAlert")
            AddHandler oToolStripItem.Click, AddressOf ShowAlert_Click

            Dim mnuDisplayTransac As New ToolStripMenuItem
            mnuDisplayTransac.Name = "mnuDisplayTransac"
            mnuDisplayTransac.Text = BddMod.oRM.GetString("MenuValueMBurse")
            If (bMainForm AndAlso BddMod.GetXml_KeyBoolean(XmlDocReference, stGraphFollowupDisplayTransact, stPlugInFollowupName)) OrElse (Not bMainForm AndAlso bSecurityFollowedShowOperation) Then
                ' Unlike the other toggles, this item carries an image only while checked. It is
                ' cleared to Nothing when unchecked.
                mnuDisplayTransac.Image = BddMod.oIcon.ImageList_generic.Images(cdGraphDisplayTransact.ToString)
                mnuDisplayTransac.CheckState = CheckState.Checked
            Else
                mnuDisplayTransac.Image = Nothing
                mnuDisplayTransac.CheckState = CheckState.Unchecked
            End If
            menuStrip.Items.Insert(9, mnuDisplayTransac)
            oToolStripItem = menuStrip.Items("mnuDisplayTransac")
            AddHandler oToolStripItem.Click, AddressOf ShowOperation_Click

            'RunModule
            oToolStripItem = menuStrip.Items("RunModule")
            ' "RunModule" must already exist from Graph_ContextMenu. If it does not, Items returns
            ' Nothing, AddHandler throws and the Catch reports it.
            AddHandler oToolStripItem.Click, AddressOf RestaureGraph_Click

        Catch ex As Exception
            Call BddMod.oMsg.ShowDialog(ex.Message + Environment.NewLine + ex.StackTrace, stPlugInFollowupName, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    Private Function ZedControlIndicator_BuildTooltip(ByVal sender As ZedGraph.ZedGraphControl, ByVal pane As ZedGraph.GraphPane, ByVal curve As ZedGraph.CurveItem, ByVal iPt As Integer) As String
        ' Builds the tooltip key from a prefix. The main form uses stWhereClauseTransac. Otherwise
        ' the security id is joined with stPSCShares, so id 42 gives stSCINumberFormat & "42" &
        ' stPSCShares.
        Dim stPfx As String = stWhereClauseTransac
        If Not bMainForm Then stPfx = strSecurity.iIdSecurity & stPSCShares
        Return Graph_BuildTooltip(strSecurity, stSCINumberFormat & stPfx, sender, pane, curve, iPt)
    End Function

    Private Sub ZedControlIndicator_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        ' The status label is fetched from the option plug-in on every mouse move. The zoom-focus
        ' and transaction flags are read fresh from XML in both modes.
        Dim ossld As ToolStripStatusLabel = BddMod.Run_FunctionStaticFromPlugin(IO.Path.Combine(My.Application.Info.DirectoryPath, stPlugInOptionName), stGetModuleOption, stGetMainStatusLabel, Nothing)
        oToolGraph.Graph_MouseMove(graphique, ossld, e, BddMod.GetXml_KeyBoolean(XmlDocReference, KeyGraph_Options_ZoomFocus, stPlugInFollowupName), True, False, BddMod.GetXml_KeyBoolean(XmlDocReference, stGraphFollowupDisplayTransact, stPlugInFollowupName))
    End Sub

    Private Function ZedControlIndicator_MouseDownEvent(ByVal sender As ZedGraph.ZedGraphControl, ByVal e As System.Windows.Forms.MouseEventArgs) As Boolean
        Call oToolGraph.Graph_MouseDownEvent(sender, e, BddMod.GetXml_KeyBoolean(XmlDocReference, KeyGraph_Options_ZoomFocus, stPlugInFollowupName))
        ' Returning False tells ZedGraph the event was not fully handled, so its default
        ' mouse-down processing still runs after the zoom-focus tracking.
        Return False
    End Function

    Private Function ZedControlIndicator_MouseUpEvent(ByVal sender As ZedGraph.ZedGraphControl, ByVal e As System.Windows.Forms.MouseEventArgs) As Boolean
        Call oToolGraph.Graph_MouseUpEvent(sender, e)
        ' Returning False lets ZedGraph's default mouse-up processing run as well.
        Return False
    End Function

    'Zoom event
    Private Sub ZedControlIndicator_onZoomEvt(ByVal sender As Object, ByVal e As EventArgs)
        ' A secondary form always handles the zoom. In the main form it is handled only when four
        ' levels of ParentForm exist above graphique; the null-conditional chain yields Nothing as
        ' soon as one level is missing.
        If Not bMainForm OrElse (bMainForm AndAlso graphique.ParentForm?.ParentForm?.ParentForm?.ParentForm IsNot Nothing) Then
            Call Graph_onZoomEvt(graphique, mnuAutoScale, BddMod.GetXml_KeyBoolean(XmlDocReference, stGraphFollowupDisplayTransact, stPlugInFollowupName))
            Call oToolGraph.Graph_ZoomEvent(graphique, False)
        End If
    End Sub

    Private Sub Graph_onPaneZoomEvt(ByVal sender As ZedGraph.ZedGraphControl, ByVal oldState As ZedGraph.ZoomState, ByVal newState As ZedGraph.ZoomState)
        ' Passes the form's graph menu item fields and the XML transaction flag to the
        ' Graph_onZoomEvt overload that takes those items.
        Call Graph_onZoomEvt(sender, mnuAutoScale, mnuTips, mnuDisplayStep, mnuDisplayTransac, mnuAlert, mnuPaneTransacInterval, mnuDisplayMAmm, BddMod.GetXml_KeyBoolean(XmlDocReference, stGraphFollowupDisplayTransact, stPlugInFollowupName))
    End Sub

    Private Sub RestaureGraph_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        If Not bMainForm Then
            ' Argument order here is the tips flag, then zoom focus. ShowHideTips below takes them
            ' in the opposite order.
            Call RestaureGraph(graphique, bSecurityFollowedShowTips, bSecurityFollowedZoomFocus)
        Else
            Call RestaureGraph(graphique, BddMod.GetXml_KeyBoolean(XmlDocReference, KeyGraph_Options_Follow_Infobulle, stPlugInFollowupName), BddMod.GetXml_KeyBoolean(XmlDocReference, KeyGraph_Options_ZoomFocus, stPlugInFollowupName))
        End If
    End Sub

    Private Sub ShowHideTips_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        If Not bMainForm Then
            Call ShowHideTips(graphique, bSecurityFollowedZoomFocus, bSecurityFollowedShowTips)
        Else
            Call ShowHideTips(graphique, BddMod.GetXml_KeyBoolean(XmlDocReference, KeyGraph_Options_ZoomFocus, stPlugInFollowupName), BddMod.GetXml_KeyBoolean(XmlDocReference, KeyGraph_Options_Follow_Infobulle, stPlugInFollowupName))
        End If
    End Sub

    Private Sub DisplayStep_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Both branches cast ComboClasses.SelectedValue to PGraphType; a Nothing value converts to
        ' the enum's zero value. There is no Catch here, so a failed cast propagates to the
        ' caller.
        If Not bMainForm Then
            ' The current graph type comes from ComboClasses, so the step display matches the
            ' selected chart.
            Call DisplayStep_Click(graphique, CType(ComboClasses.SelectedValue, BddMod.PGraphType), bSecurityFollowedShowStep)
        Else
            Call DisplayStep_Click(graphique, CType(ComboClasses.SelectedValue, BddMod.PGraphType), BddMod.GetXml_KeyBoolean(XmlDocReference, stGraphFollowupDisplayStep, stPlugInFollowupName))
        End If
    End Sub

#End Region


End Class
