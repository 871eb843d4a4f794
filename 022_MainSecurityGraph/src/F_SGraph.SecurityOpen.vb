' This code backs a security chart window that runs either as the main form or as a secondary
' window for a single security, and bMainForm decides which behaviour applies. The toggle methods
' flip a display flag passed ByRef, save the new value to the XML settings only on the main form,
' and then update the ZedGraph control. SecurityOpen builds a secondary window from a source
' window. It copies that window's inputs and tool settings, clones five generic tables of the
' shared oDataSetMain under names suffixed with the security id, then fills the grid and graph
' from those tables. FormClosed removes the id-suffixed tables again.
' SecurityManageVariable.bGlobalInProgress is shared state: the cell-formatting and tab-change
' handlers here do nothing while it is True.
#Region "Imports"

Imports System.IO
Imports ZedGraph

Imports GesFineBdd.BddMod
Imports ExpandableGridView

#End Region ' Imports

Partial Public Class F_SGraph
    Inherits System.Windows.Forms.Form

#Region "F_SGraph -> Property"

    ''' <summary>
    ''' Holds the start-point display setting; SecurityOpen reads it from its XML key together with
    ''' the other display flags.
    ''' </summary>
    Private bSecurityFollowedShowStartPoint As Boolean

#End Region ' F_SGraph -> Property

#Region "F_SGraph -> Function"

#Region "ShowStartPoint -> Function"

    ''' <summary>
    ''' Switching off clears the flag, clears every pane of the master pane through Graph_Clear and
    ''' repaints once with Invalidate. Switching on only sets flags and turns off ZedGraph's hover
    ''' point values; it draws nothing itself. Both branches save to XML only on the main form.
    ''' </summary>
    Private Sub ToggleSecurityFollowedShowStartPoint(ByVal oGraph As ZedGraph.ZedGraphControl, _
                                                     ByRef bShowStartPoint As Boolean, ByRef bShowTips As Boolean)

        Try

            If bShowStartPoint = True Then
                bShowStartPoint = False
                If Me.bMainForm = True Then
                    ' Only the main form writes preferences, so a secondary per-security window
                    ' can change its display without touching the saved settings.
                    GesFineBdd.BddMod.SetXml_KeyValue(F_SGraph.bXml_SecurityFollowedShowStartPoint, False, strTextGeneric)
                End If
                For Each graph As GraphPane In oGraph.MasterPane.PaneList

                    GesFineBdd.BddMod.Graph_Clear(graph)

                Next
                oGraph.Invalidate()
            Else
                bShowStartPoint = True
                ' Start points and tips exclude each other: switching start points on also clears
                ' the caller's tips flag and, on the main form, the saved tips key, and
                ' IsShowPointValues = False stops the control's hover values.
                bShowTips = False
                If Me.bMainForm = True Then
                    GesFineBdd.BddMod.SetXml_KeyValue(F_SGraph.bXml_SecurityFollowedShowStartPoint, True, strTextGeneric)
                    GesFineBdd.BddMod.SetXml_KeyValue(F_SGraph.bXml_SecurityFollowedShowTips, False, strTextGeneric)
                End If
                oGraph.IsShowPointValues = False
            End If

        Catch ex As System.Exception

            GesFineBdd.BddMod.oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, strTextGeneric, MessageBoxButtons.OK, MessageBoxIcon.None)

        End Try

    End Sub

    ''' <summary>
    ''' The flag and the saved setting change for every graph type, but the curve is restyled only
    ''' when oGraphType is Separated; for any other type the new value only takes effect when the
    ''' graph is next built elsewhere.
    ''' </summary>
    Private Sub ToggleSecurityFollowedShowStep(ByVal oGraph As ZedGraphControl, _
                                               ByVal oGraphType As GesFineBdd.BddMod.PGraphType, _
                                               ByRef bShowStep As Boolean)
        Try
            If bShowStep = True Then
                bShowStep = False
                If bMainForm = True Then
                    GesFineBdd.BddMod.SetXml_KeyValue(F_SGraph.bXml_SecurityFollowedShowStep, False, strTextGeneric)
                End If
            Else
                bShowStep = True
                If bMainForm = True Then
                    GesFineBdd.BddMod.SetXml_KeyValue(F_SGraph.bXml_SecurityFollowedShowStep, True, strTextGeneric)
                End If
            End If

            If oGraphType = GesFineBdd.BddMod.PGraphType.Separated Then

                For Each graph As GraphPane In oGraph.MasterPane.PaneList

                    ' Only the first pane tagged as the price pane is handled, and the loop exits
                    ' after it whether or not its curve exists. CInt on a pane whose Tag is
                    ' Nothing yields 0.
                    If CInt(graph.Tag) = GesFineBdd.BddMod.PGraphPrice.Price Then

                        ' CurveList returns Nothing when no curve has this label; the loop then
                        ' ends without a repaint, although the flag and saved value have already
                        ' been flipped.
                        If IsNothing(graph.CurveList(F_SGraph.aszgVariableLabel)) Then
                            Exit For
                        End If

                        Dim lineprice As LineItem = CType(graph.CurveList(F_SGraph.aszgVariableLabel), LineItem)

                        ' ForwardStep is used when steps are on, and NonStep when they are
                        ' off.
                        If bShowStep = True Then
                            ' The curve style is switched directly on the existing LineItem, so
                            ' only this curve changes and no data is reloaded; Invalidate then
                            ' repaints the control.
                            lineprice.Line.StepType = ZedGraph.StepType.ForwardStep
                        Else ' bShowStep = False
                            lineprice.Line.StepType = ZedGraph.StepType.NonStep
                        End If

                        oGraph.Invalidate()

                        Exit For

                    End If

                Next

            End If

        Catch ex As System.Exception

            GesFineBdd.BddMod.oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, strTextGeneric, MessageBoxButtons.OK, MessageBoxIcon.None)

        End Try
    End Sub

    ''' <summary>
    ''' Same pattern as the other toggles: flip the flag, save it on the main form, then let
    ''' Graph_ShowAlert update the graph.
    ''' </summary>
    Private Sub ToggleSecurityFollowedShowAlert(ByVal oGraph As ZedGraphControl, ByRef bShowAlert As Boolean)
        Try
            If bShowAlert = True Then
                bShowAlert = False
                If Me.bMainForm = True Then
                    GesFineBdd.BddMod.SetXml_KeyValue(F_SGraph.bXml_SecurityFollowedShowAlert, False, strTextGeneric)
                End If
            Else
                bShowAlert = True
                If Me.bMainForm = True Then
                    GesFineBdd.BddMod.SetXml_KeyValue(F_SGraph.bXml_SecurityFollowedShowAlert, True, strTextGeneric)
                End If
            End If

            ' Graph_ShowAlert receives the value after the flip, so it is always given the new
            ' state.
            Graph_ShowAlert(oGraph, bShowAlert)

        Catch ex As System.Exception

            GesFineBdd.BddMod.oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, strTextGeneric, MessageBoxButtons.OK, MessageBoxIcon.None)

        End Try
    End Sub

    ''' <summary>
    ''' Flips the operation flag, saves it on the main form only, then hands the new value to
    ''' Graph_ShowOperation.
    ''' </summary>
    Private Sub ToggleSecurityFollowedShowOperation(ByVal oGraph As ZedGraphControl, ByRef bShowOperation As Boolean)
        Try
            If bShowOperation = True Then
                bShowOperation = False
                If Me.bMainForm = True Then
                    GesFineBdd.BddMod.SetXml_KeyValue(F_SGraph.bXml_SecurityFollowedShowOperation, False, strTextGeneric)
                End If
            Else
                bShowOperation = True
                If Me.bMainForm = True Then
                    GesFineBdd.BddMod.SetXml_KeyValue(F_SGraph.bXml_SecurityFollowedShowOperation, True, strTextGeneric)
                End If
            End If

            Graph_ShowOperation(oGraph, bShowOperation)

        Catch ex As System.Exception

            GesFineBdd.BddMod.oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, strTextGeneric, MessageBoxButtons.OK, MessageBoxIcon.None)

        End Try
    End Sub

#End Region ' ShowStartPoint -> Function

#End Region ' F_SGraph -> Function

#Region "F_SGraph -> Sub"

    ''' <summary>
    ''' Turns this new instance into a secondary window for one security, using asF_SGraph as the
    ''' source of dates, variables and tool settings. strSecurity and bMainForm are set first
    ''' because the title, Translate_F_SGraph, Presentation_F_SGraph and the table names all depend
    ''' on them. The window is shown only when every step succeeds.
    ''' </summary>
    Private Sub SecurityOpen(ByVal asF_SGraph As F_SGraph, _
                             ByVal bystrSecurity As GesFineBdd.BddMod.SecurityStock)

        ' Records each table this call adds to the shared dataset, so the catch can remove exactly
        ' those and no others; it is empty if a failure happens before the first add.
        Dim lstAddedTables As New List(Of DataTable)

        Try
            Me.strSecurity = bystrSecurity

            Me.bMainForm = False
            Me.Icon = GesFineBdd.BddMod.oIconLogoGesFine
            Me.Padding = New System.Windows.Forms.Padding(5)

            '2) Traitement et chargement des données
            Dim strNameNameCurrency As String = String.Empty
            ' The currency suffix is added only for a positive id whose kind is not Index. For
            ' example, stName "Alpha" with stCurrency "USD" gives "Alpha" & SpaceEx(2) & "(USD)",
            ' and an index keeps its bare name.
            If Me.strSecurity.iIdSecurity > 0 Then
                If Not Me.strSecurity.oKind = GesFineBdd.BddMod.SKind.Index Then '2) Index
                    strNameNameCurrency = GesFineBdd.BddMod.SpaceEx(2) & "(" & Me.strSecurity.stCurrency & ")"
                End If
            End If
            Me.Text = Me.strSecurity.stName & strNameNameCurrency

            '3) Preload data from XmlKey
            Me.bSecurityFollowedShowAlert = GesFineBdd.BddMod.GetXml_KeyBoolean(GesFineBdd.BddMod.XmlDocReference, F_SGraph.bXml_SecurityFollowedShowAlert, strTextGeneric)
            ' The display flags are read from the same XML keys the toggles write on the main
            ' form, so a new secondary window starts with the main form's saved preferences.
            Me.bSecurityFollowedShowOperation = GesFineBdd.BddMod.GetXml_KeyBoolean(GesFineBdd.BddMod.XmlDocReference, F_SGraph.bXml_SecurityFollowedShowOperation, strTextGeneric)
            Me.bSecurityFollowedShowStartPoint = GesFineBdd.BddMod.GetXml_KeyBoolean(GesFineBdd.BddMod.XmlDocReference, F_SGraph.bXml_SecurityFollowedShowStartPoint, strTextGeneric)
            Me.bSecurityFollowedShowStep = GesFineBdd.BddMod.GetXml_KeyBoolean(GesFineBdd.BddMod.XmlDocReference, F_SGraph.bXml_SecurityFollowedShowStep, strTextGeneric)
            Me.bSecurityFollowedShowTips = GesFineBdd.BddMod.GetXml_KeyBoolean(GesFineBdd.BddMod.XmlDocReference, F_SGraph.bXml_SecurityFollowedShowTips, strTextGeneric)

            '4) Handler
            Me.Handler_F_SGraph()

            '5) Translate
            Me.Translate_F_SGraph(Me, Me.strSecurity.iIdSecurity, Me.bMainForm)

            '6) Présentation
            Me.Presentation_F_SGraph(Me, Me.bMainForm)

            '-- Masque " Toolbox " --
            Me.ToolstripPrincipal.Visible = False
            Me.ToolStripSplitButton1.Visible = False
            Me.ToolStripZoomButton.Visible = False
            Me.ToolStripButton2.Visible = False
            Me.TSMI_FermerGraphique.Visible = False

            '-- En-tête grille --
            Me.dgv_Donnees.ContextMenuStrip = Nothing

            '-- Masque "Menu time" --
            Me.ToolStripDropDownButton1.Visible = False

            '-- Masque réglage d'affichage --
            Me.ToolStripSplitButton2.CheckState = asF_SGraph.ToolStripSplitButton2.CheckState
            ' The source window's check state is copied first, and then the tips click handler is
            ' called directly with Nothing for sender and e.
            Me.ShowHideTips_Click(Nothing, Nothing)

            '7) SecurityGraphLoad
            SecurityManageVariable.bGlobalInProgress = True
            ' bGlobalInProgress is True around these copies, so the cell-formatting and tab-change
            ' handlers in this file return early while the inputs are being set.
            Me.TxtDate1.Value = asF_SGraph.TxtDate1.Value
            Me.TxtDate2.Value = asF_SGraph.TxtDate2.Value
            Me.TxtVariable1.Value = asF_SGraph.TxtVariable1.Value
            Me.TxtVariable2.Value = asF_SGraph.TxtVariable2.Value
            Me.TxtVariable3.Value = asF_SGraph.TxtVariable3.Value
            Me.TxtVariable4.Value = asF_SGraph.TxtVariable4.Value
            Me.TxtVariable5.Value = asF_SGraph.TxtVariable5.Value
            Me.TxtVariable6.Value = asF_SGraph.TxtVariable6.Value
            Me.TxtVariable7.Value = asF_SGraph.TxtVariable7.Value
            Me.TxtVariable8.Value = asF_SGraph.TxtVariable8.Value
            Me.TxtVariable9.Value = asF_SGraph.TxtVariable9.Value
            Me.TxtVariable10.Value = asF_SGraph.TxtVariable10.Value
            Me.TxtVariable11.Value = asF_SGraph.TxtVariable11.Value
            Me.TxtVariable12.Value = asF_SGraph.TxtVariable12.Value
            Me.TxtUserMax1.Value = asF_SGraph.TxtUserMax1.Value
            Me.TxtUserMax2.Value = asF_SGraph.TxtUserMax2.Value
            Me.TxtUserMax3.Value = asF_SGraph.TxtUserMax3.Value
            ' Reset right after the copies; the catch block resets it as well, so an exception
            ' thrown during the copies cannot leave the handlers disabled.
            SecurityManageVariable.bGlobalInProgress = False

            'Toolbar Option Grapher
            Me.oToolGraph = New ToolGraph.ToolGraphEx

            ' Scales a 25-pixel toolbar height by the form's font scale, with 13 as the base
            ' height. For example, an auto-scale height of 16 gives CInt(25 * 16 / 13) =
            ' CInt(30.77) = 31.
            Me.oToolGraph.Height = CInt(25.0F * Me.CurrentAutoScaleDimensions.Height / 13.0F)
            Me.SplitContainerOption.Panel1.Controls.Add(Me.oToolGraph)
            Me.oToolGraph.Dock = DockStyle.Bottom

            ' The drawing object is reset to Point, while color, font, line type and width come
            ' from the tool settings stored in the source toolbar's Tag.
            Dim oToolGraphB As GraphTools = CType(asF_SGraph.oToolGraph.oF_ToolGraph.Tool_Graph.Tag, GraphTools)
            Dim oToolGraph_O As GraphTools
            oToolGraph_O.oGraphObj = GraphObject.Point
            oToolGraph_O.oColor = oToolGraphB.oColor
            oToolGraph_O.oFont = oToolGraphB.oFont
            oToolGraph_O.oLineType = oToolGraphB.oLineType
            oToolGraph_O.iLineWidth = oToolGraphB.iLineWidth
            Me.oToolGraph.oF_ToolGraph.Tool_Graph.Tag = oToolGraph_O
            ' Line width maps to a 0-based menu index by subtracting 1, so width 3 selects item 2,
            ' whereas line type is used as the index unchanged. A width below 1, or a value beyond
            ' the item count, throws and ends up in the catch.
            Me.oToolGraph.oF_ToolGraph.TSDDB_Graph_LineWidth.Text = Me.oToolGraph.oF_ToolGraph.TSDDB_Graph_LineWidth.DropDownItems(oToolGraphB.iLineWidth - 1).Text
            Me.oToolGraph.oF_ToolGraph.TSDDB_Graph_LineType.Image = Me.oToolGraph.oF_ToolGraph.TSDDB_Graph_LineType.DropDownItems(oToolGraph_O.oLineType).Image
            Me.oToolGraph.oF_ToolGraph.TSDDB_Graph_LineType.Text = Me.oToolGraph.oF_ToolGraph.TSDDB_Graph_LineType.DropDownItems(oToolGraph_O.oLineType).Text
            Me.oToolGraph.oF_ToolGraph.Btn_Graph_Color.BackColor = oToolGraphB.oColor

            ' The crosshair flags and the check state of their buttons are both copied, so the
            ' buttons match the copied flags.
            Me.oToolGraph.oF_ToolGraph.bGraphReticuleH = asF_SGraph.oToolGraph.oF_ToolGraph.bGraphReticuleH
            Me.oToolGraph.oF_ToolGraph.bGraphReticuleV = asF_SGraph.oToolGraph.oF_ToolGraph.bGraphReticuleV
            If asF_SGraph.oToolGraph.oF_ToolGraph.bGraphReticuleH = True Then
                Me.oToolGraph.oF_ToolGraph.Btn_Graph_RetH.CheckState = CheckState.Checked
            Else
                Me.oToolGraph.oF_ToolGraph.Btn_Graph_RetH.CheckState = CheckState.Unchecked
            End If
            If asF_SGraph.oToolGraph.oF_ToolGraph.bGraphReticuleV = True Then
                Me.oToolGraph.oF_ToolGraph.Btn_Graph_RetV.CheckState = CheckState.Checked
            Else
                Me.oToolGraph.oF_ToolGraph.Btn_Graph_RetV.CheckState = CheckState.Unchecked
            End If

            ' Copies the source graph's Tag as-is, so whatever the graph code keeps there is the
            ' same in both windows.
            Me.graphique.Tag = asF_SGraph.graphique.Tag

            Dim oDTable_Buffer As DataTable

            ' Each of the five blocks copies a generic table, renames the copy with the security
            ' id and adds it to the shared dataset. For id 42 the first copy becomes
            ' ReportName(ComputeSecurity) & "42". A missing generic table, or a name already
            ' present in the dataset, throws, and the catch removes the copies added so far.
            oDTable_Buffer = GesFineBdd.BddMod.oDataSetMain.Tables(GesFineBdd.BddMod.ReportName(ReportNameType.ComputeSecurity) & GesFineBdd.BddMod.strTextGeneric)
            ' The copy must be made before the rename, because renaming the table that was read
            ' would take the generic table away from the main form.
            oDTable_Buffer = oDTable_Buffer.Copy
            oDTable_Buffer.TableName = GesFineBdd.BddMod.ReportName(ReportNameType.ComputeSecurity) & CStr(bystrSecurity.iIdSecurity)
            GesFineBdd.BddMod.oDataSetMain.Tables.Add(oDTable_Buffer)
            lstAddedTables.Add(oDTable_Buffer)

            oDTable_Buffer = GesFineBdd.BddMod.oDataSetMain.Tables(GesFineBdd.BddMod.ReportName(ReportNameType.System) & GesFineBdd.BddMod.strTextGeneric)
            oDTable_Buffer = oDTable_Buffer.Copy
            oDTable_Buffer.TableName = GesFineBdd.BddMod.ReportName(ReportNameType.System) & CStr(bystrSecurity.iIdSecurity)
            GesFineBdd.BddMod.oDataSetMain.Tables.Add(oDTable_Buffer)
            lstAddedTables.Add(oDTable_Buffer)

            oDTable_Buffer = GesFineBdd.BddMod.oDataSetMain.Tables(GesFineBdd.BddMod.ReportName(ReportNameType.Stock) & GesFineBdd.BddMod.strTextGeneric)
            oDTable_Buffer = oDTable_Buffer.Copy
            oDTable_Buffer.TableName = GesFineBdd.BddMod.ReportName(ReportNameType.Stock) & CStr(bystrSecurity.iIdSecurity)
            GesFineBdd.BddMod.oDataSetMain.Tables.Add(oDTable_Buffer)
            lstAddedTables.Add(oDTable_Buffer)

            oDTable_Buffer = GesFineBdd.BddMod.oDataSetMain.Tables(GesFineBdd.BddMod.ReportName(ReportNameType.AnalyseIndicatorMedium) & GesFineBdd.BddMod.strTextGeneric)
            oDTable_Buffer = oDTable_Buffer.Copy
            oDTable_Buffer.TableName = GesFineBdd.BddMod.ReportName(ReportNameType.AnalyseIndicatorMedium) & CStr(bystrSecurity.iIdSecurity)
            GesFineBdd.BddMod.oDataSetMain.Tables.Add(oDTable_Buffer)
            lstAddedTables.Add(oDTable_Buffer)

            oDTable_Buffer = GesFineBdd.BddMod.oDataSetMain.Tables(GesFineBdd.BddMod.ReportName(ReportNameType.Operation) & GesFineBdd.BddMod.strTextGeneric)
            oDTable_Buffer = oDTable_Buffer.Copy
            oDTable_Buffer.TableName = GesFineBdd.BddMod.ReportName(ReportNameType.Operation) & CStr(bystrSecurity.iIdSecurity)
            GesFineBdd.BddMod.oDataSetMain.Tables.Add(oDTable_Buffer)
            lstAddedTables.Add(oDTable_Buffer)

            ' The grid reads the id-suffixed ComputeSecurity copy, limited to the two dates copied
            ' from the source window.
            TableViewerFill(Me.dgv_Donnees, _
               GesFineBdd.BddMod.ReportName(ReportNameType.ComputeSecurity) & CStr(bystrSecurity.iIdSecurity), _
               Me.TxtDate1.Value, _
               Me.TxtDate2.Value)

            ' The existing panes are cleared so that GraphFill builds into an empty master pane
            ' instead of adding to leftover panes.
            Me.graphique.MasterPane.PaneList.Clear()
            ' GraphFill receives the five id-suffixed table names, the Linear price mode and four
            ' of the display flags loaded above.
            GraphFill(Me, _
               bystrSecurity, _
               GesFineBdd.BddMod.ReportName(ReportNameType.ComputeSecurity) & CStr(bystrSecurity.iIdSecurity), _
               GesFineBdd.BddMod.ReportName(ReportNameType.System) & CStr(bystrSecurity.iIdSecurity), _
               GesFineBdd.BddMod.ReportName(ReportNameType.Stock) & CStr(bystrSecurity.iIdSecurity), _
               GesFineBdd.BddMod.ReportName(ReportNameType.AnalyseIndicatorMedium) & CStr(bystrSecurity.iIdSecurity), _
               GesFineBdd.BddMod.ReportName(ReportNameType.Operation) & CStr(bystrSecurity.iIdSecurity), _
               GesFineBdd.BddMod.PGraphPrice.Linear, _
               Me.bSecurityFollowedShowTips, _
               Me.bSecurityFollowedShowOperation, _
               Me.bSecurityFollowedShowAlert, _
               Me.bSecurityFollowedShowStep)

            LiveToolTipUpdate(Me, bystrSecurity.iIdSecurity)

            ' Show is the last step, so a window that failed to load never appears; the catch runs
            ' instead.
            Me.Show()

        Catch ex As System.Exception

            ' Undoes the shared side effects of this call: it clears the busy flag and removes
            ' only the tables recorded in lstAddedTables.
            SecurityManageVariable.bGlobalInProgress = False

            For Each oAddedTable As DataTable In lstAddedTables
                GesFineBdd.BddMod.oDataSetMain.Tables.Remove(oAddedTable)
            Next

            GesFineBdd.BddMod.oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, strTextGeneric, MessageBoxButtons.OK, MessageBoxIcon.None)

        End Try

    End Sub

    ''' <summary>
    ''' Secondary windows get a minimum size of 830x460, the help file name is read from the XML
    ''' settings, and the GraphPriceIntellisense routine of the security-management plugin in the
    ''' application directory is run.
    ''' </summary>
    Private Sub F_SGraph_Load(ByVal sender As Object, _
                              ByVal e As System.EventArgs)

        Try

            If Me.bMainForm = False Then
                Me.MinimumSize = New Size(830, 460)
            End If

            Me.HelpProvider1.HelpNamespace = GesFineBdd.BddMod.GetXml_KeyString(GesFineBdd.BddMod.XmlDocReference, GesFineBdd.BddMod.XmlBddDocPlugin.HelpFileName, String.Empty)

            GesFineBdd.BddMod.Run_SubStaticFromPlugin( _
                System.IO.Path.Combine(My.Application.Info.DirectoryPath, GesFineBdd.BddMod.StrLibSecurityManage), _
                GesFineBdd.BddMod.ClassNameSecurityManage, _
                "GraphPriceIntellisense", _
                True)

        Catch ex As System.Exception

            GesFineBdd.BddMod.oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, strTextGeneric, MessageBoxButtons.OK, MessageBoxIcon.None)

        End Try

    End Sub

    Private Sub F_SGraph_FormClosing(ByVal sender As Object, _
                                     ByVal e As System.Windows.Forms.FormClosingEventArgs)

        ' FormClosing passes True and FormClosed passes False to CloseFormTopMost, and both use
        ' the parent handle that M_Graph_SecurityOpen_Click sets on a new window.
        GesFineBdd.BddMod.CloseFormTopMost(sender, Me.oHandleParent, True)

    End Sub

    Private Sub F_SGraph_FormClosed(ByVal sender As Object, _
                                    ByVal e As System.Windows.Forms.FormClosedEventArgs)
        Try

            GesFineBdd.BddMod.CloseFormTopMost(sender, Me.oHandleParent, False)

            ' Each table is checked before removal because Tables(name) returns Nothing for an
            ' absent table, while Remove(name) throws for a name that is not in the collection.
            If Not GesFineBdd.BddMod.oDataSetMain Is Nothing Then
                If Not GesFineBdd.BddMod.oDataSetMain.Tables(GesFineBdd.BddMod.ReportName(ReportNameType.ComputeSecurity) & CStr(strSecurity.iIdSecurity)) Is Nothing Then
                    GesFineBdd.BddMod.oDataSetMain.Tables.Remove(GesFineBdd.BddMod.ReportName(ReportNameType.ComputeSecurity) & CStr(strSecurity.iIdSecurity))
                End If
                ' Besides the five tables that SecurityOpen adds, this also removes the ReportCopy
                ' variant that CellValueNeeded reads on secondary windows.
                If Not GesFineBdd.BddMod.oDataSetMain.Tables(GesFineBdd.BddMod.ReportName(ReportNameType.ComputeSecurity) & CStr(strSecurity.iIdSecurity) & GesFineBdd.BddMod.ReportCopy) Is Nothing Then
                    GesFineBdd.BddMod.oDataSetMain.Tables.Remove(GesFineBdd.BddMod.ReportName(ReportNameType.ComputeSecurity) & CStr(strSecurity.iIdSecurity) & GesFineBdd.BddMod.ReportCopy)
                End If
                If Not GesFineBdd.BddMod.oDataSetMain.Tables(GesFineBdd.BddMod.ReportName(ReportNameType.System) & CStr(strSecurity.iIdSecurity)) Is Nothing Then
                    GesFineBdd.BddMod.oDataSetMain.Tables.Remove(GesFineBdd.BddMod.ReportName(ReportNameType.System) & CStr(strSecurity.iIdSecurity))
                End If
                If Not GesFineBdd.BddMod.oDataSetMain.Tables(GesFineBdd.BddMod.ReportName(ReportNameType.Stock) & CStr(strSecurity.iIdSecurity)) Is Nothing Then
                    GesFineBdd.BddMod.oDataSetMain.Tables.Remove(GesFineBdd.BddMod.ReportName(ReportNameType.Stock) & CStr(strSecurity.iIdSecurity))
                End If
                If Not GesFineBdd.BddMod.oDataSetMain.Tables(GesFineBdd.BddMod.ReportName(ReportNameType.AnalyseIndicatorMedium) & CStr(strSecurity.iIdSecurity)) Is Nothing Then
                    GesFineBdd.BddMod.oDataSetMain.Tables.Remove(GesFineBdd.BddMod.ReportName(ReportNameType.AnalyseIndicatorMedium) & CStr(strSecurity.iIdSecurity))
                End If
                If Not GesFineBdd.BddMod.oDataSetMain.Tables(GesFineBdd.BddMod.ReportName(ReportNameType.Operation) & CStr(strSecurity.iIdSecurity)) Is Nothing Then
                    GesFineBdd.BddMod.oDataSetMain.Tables.Remove(GesFineBdd.BddMod.ReportName(ReportNameType.Operation) & CStr(strSecurity.iIdSecurity))
                End If

                ' These analysis tables are not created in SecurityOpen but use the same id
                ' suffix, so any that exist when the window closes are removed with it.
                If Not GesFineBdd.BddMod.oDataSetMain.Tables(GesFineBdd.BddMod.ReportName(ReportNameType.AnalyseCyclePattern) & CStr(strSecurity.iIdSecurity)) Is Nothing Then
                    GesFineBdd.BddMod.oDataSetMain.Tables.Remove(GesFineBdd.BddMod.ReportName(ReportNameType.AnalyseCyclePattern) & CStr(strSecurity.iIdSecurity))
                End If
                If Not GesFineBdd.BddMod.oDataSetMain.Tables(GesFineBdd.BddMod.ReportName(ReportNameType.AnalyseCycleRate) & CStr(strSecurity.iIdSecurity)) Is Nothing Then
                    GesFineBdd.BddMod.oDataSetMain.Tables.Remove(GesFineBdd.BddMod.ReportName(ReportNameType.AnalyseCycleRate) & CStr(strSecurity.iIdSecurity))
                End If
                If Not GesFineBdd.BddMod.oDataSetMain.Tables(GesFineBdd.BddMod.ReportName(ReportNameType.AnalyseCycleRateBackTest) & CStr(strSecurity.iIdSecurity)) Is Nothing Then
                    GesFineBdd.BddMod.oDataSetMain.Tables.Remove(GesFineBdd.BddMod.ReportName(ReportNameType.AnalyseCycleRateBackTest) & CStr(strSecurity.iIdSecurity))
                End If
                If Not GesFineBdd.BddMod.oDataSetMain.Tables(GesFineBdd.BddMod.ReportName(ReportNameType.AnalyseCycle) & CStr(strSecurity.iIdSecurity)) Is Nothing Then
                    GesFineBdd.BddMod.oDataSetMain.Tables.Remove(GesFineBdd.BddMod.ReportName(ReportNameType.AnalyseCycle) & CStr(strSecurity.iIdSecurity))
                End If
                If Not GesFineBdd.BddMod.oDataSetMain.Tables(GesFineBdd.BddMod.ReportName(ReportNameType.AnalyseCsSlMsLg) & CStr(strSecurity.iIdSecurity)) Is Nothing Then
                    GesFineBdd.BddMod.oDataSetMain.Tables.Remove(GesFineBdd.BddMod.ReportName(ReportNameType.AnalyseCsSlMsLg) & CStr(strSecurity.iIdSecurity))
                End If
                If Not GesFineBdd.BddMod.oDataSetMain.Tables(GesFineBdd.BddMod.ReportName(ReportNameType.AnalyseCtSlMsLg) & CStr(strSecurity.iIdSecurity)) Is Nothing Then
                    GesFineBdd.BddMod.oDataSetMain.Tables.Remove(GesFineBdd.BddMod.ReportName(ReportNameType.AnalyseCtSlMsLg) & CStr(strSecurity.iIdSecurity))
                End If
                If Not GesFineBdd.BddMod.oDataSetMain.Tables(GesFineBdd.BddMod.ReportName(ReportNameType.AnalyseCtSgMsLg) & CStr(strSecurity.iIdSecurity)) Is Nothing Then
                    GesFineBdd.BddMod.oDataSetMain.Tables.Remove(GesFineBdd.BddMod.ReportName(ReportNameType.AnalyseCtSgMsLg) & CStr(strSecurity.iIdSecurity))
                End If
            End If

        Catch ex As System.Exception

            GesFineBdd.BddMod.oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, strTextGeneric, MessageBoxButtons.OK, MessageBoxIcon.None)

        End Try

    End Sub

    ''' <summary>
    ''' The grid's source table depends on the window type. The main form reads the generic
    ''' ComputeSecurity table, and a secondary window reads its ReportCopy variant; for id 42 that
    ''' is ReportName(ComputeSecurity) &amp; "42" &amp; ReportCopy.
    ''' </summary>
    Private Sub DGV_Analyse_Value_CellValueNeeded(ByVal sender As Object, _
                                                  ByVal e As System.Windows.Forms.DataGridViewCellValueEventArgs)

        Dim strAppendix As String = GesFineBdd.BddMod.strTextGeneric
        If Me.bMainForm = False Then
            strAppendix = CStr(strSecurity.iIdSecurity) & GesFineBdd.BddMod.ReportCopy
        End If

        PositionSelectionChanged(Me.strSecurity, _
           Me.dgv_Donnees, _
           e, _
           GesFineBdd.BddMod.ReportName(ReportNameType.ComputeSecurity) & strAppendix, _
           GesFineBdd.BddMod.DGVParameterColumn)

    End Sub

    ''' <summary>
    ''' Formatting is skipped while bGlobalInProgress is set; otherwise only the two listed columns
    ''' get their fore color from DGVFormatting_CellForecolor.
    ''' </summary>
    Private Sub DGV_Analyse_Value_CellFormatting(ByVal sender As Object, _
                                                 ByVal e As System.Windows.Forms.DataGridViewCellFormattingEventArgs)

        If SecurityManageVariable.bGlobalInProgress = True Then
            Exit Sub
        End If

        If e.ColumnIndex = Me.DataGridViewTextBoxColumn1.Index OrElse _
           e.ColumnIndex = Me.DataGridViewTextBoxColumn2.Index Then

            GesFineBdd.BddMod.DGVFormatting_CellForecolor(e)

        End If

    End Sub

    ''' <summary>
    ''' Every cell click leads to SecurityFollowedShowMultiSelectionValue, whichever cell was
    ''' clicked.
    ''' </summary>
    Private Sub DGV_Analyse_Value_CellClick(ByVal sender As Object, _
                                            ByVal e As System.Windows.Forms.DataGridViewCellEventArgs)
        SecurityFollowedShowMultiSelectionValue()

    End Sub

    ''' <summary>
    ''' Opens a chart window for the current security, or brings an existing one forward. Ids of 0
    ''' or less do nothing.
    ''' </summary>
    Private Sub M_Graph_SecurityOpen_Click(ByVal sender As Object, _
                                           ByVal e As System.EventArgs)

        Try
            If Me.strSecurity.iIdSecurity > 0 Then

                'Vérifie qu'il n'y a pas déjà une instance en cours des infos sur l'indice ou l'action
                Dim bFind As Boolean = False
                Dim oRetours As Object
                oRetours = GesFineBdd.BddMod.Run_FunctionStaticFromPlugin( _
                    System.IO.Path.Combine(My.Application.Info.DirectoryPath, GesFineBdd.BddMod.StrLibSecurityManage), _
                    GesFineBdd.BddMod.ClassNameSecurityManage, _
                    "GraphFollowedSecurity", _
                    Nothing)
                ' A Nothing result or an empty array means that no chart window is open, so the
                ' code goes on to create one.
                If Not oRetours Is Nothing Then
                    Dim aForms As Form() = CType(oRetours, Form())
                    If aForms.Length > 0 Then
                        For Each oForm As Form In aForms
                            If oForm.Name Is Me.Name Then
                                Dim oF_SGraph As F_SGraph = CType(oForm, F_SGraph)
                                ' A window matches only when it is a secondary window for the same
                                ' security id; the first match is selected and the search stops,
                                ' which prevents a second window from adding the same id-suffixed
                                ' tables.
                                If oF_SGraph.strSecurity.iIdSecurity = Me.strSecurity.iIdSecurity AndAlso _
                                   oF_SGraph.bMainForm = False Then
                                    bFind = True
                                    oForm.Select()
                                    Exit For
                                End If
                            End If
                        Next
                    End If
                End If

                If bFind = False Then
                    ' Runs
                    GesFineBdd.BddMod.Run_SubStaticFromPlugin( _
                        System.IO.Path.Combine(My.Application.Info.DirectoryPath, GesFineBdd.BddMod.StrLibSecurityManage), _
                        GesFineBdd.BddMod.ClassNameSecurityManage, _
                        "FormF_SGraphShow", _
                        GesFineBdd.BddMod.oRM.GetString(GesFineBdd.BddMod.bTextGraphLoad), _
                        True)
                    ' The parent handle is set before SecurityOpen, so the closing handlers have
                    ' it, and passing Me makes this window the source of the copied settings.
                    Dim aoF_SGraph As New F_SGraph
                    aoF_SGraph.oHandleParent = Me.Handle
                    aoF_SGraph.SecurityOpen(Me, Me.strSecurity)
                End If

            End If

        Catch ex As System.Exception

            GesFineBdd.BddMod.oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, strTextGeneric, MessageBoxButtons.OK, MessageBoxIcon.None)

        End Try

    End Sub

    ''' <summary>
    ''' Ignored while bGlobalInProgress is set. On the main form it saves ComboClasses.SelectedIndex
    ''' and reloads the followed list; a secondary window reloads only its own security's graph.
    ''' Both use the Month refresh type.
    ''' </summary>
    Private Sub TC_Main_SelectedIndexChanged(ByVal sender As Object, _
                                             ByVal e As System.EventArgs)

        Try

            If SecurityManageVariable.bGlobalInProgress = False Then
                If Me.bMainForm = True Then
                    GesFineBdd.BddMod.SetXml_KeyValue(F_SGraph.bXml_SelectedIndex, Me.ComboClasses.SelectedIndex, strTextGeneric)
                    SecurityFollowedLoad(GesFineBdd.BddMod.RefreshType.Month, False)
                Else
                    SecurityGraphLoad(GesFineBdd.BddMod.RefreshType.Month, Me.strSecurity.iIdSecurity)
                End If
            End If

        Catch ex As System.Exception

            GesFineBdd.BddMod.oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, strTextGeneric, MessageBoxButtons.OK, MessageBoxIcon.None)

        End Try

    End Sub

#End Region ' F_SGraph -> Sub

End Class
