' Shows followed securities and accounts as a TreeGridView in the lower pane of a split panel, and
' keeps the splitter and column layout in the XML settings. The grid is created in code on first
' load, or on every rebuild when running under Mono, and is then always read back as the first
' control of Split_S_Followed2.Panel2. Loading and the toolbar grouping come from the linked
' F_SGraph, so oF_SGraph must be set before presentation, loading or any grid event. The shared
' flag bGlobalInProgress marks layout changes made by code, and the handlers use it to avoid
' saving those changes as user settings.
Imports System.IO
Imports AdvancedDataGridView
Imports System.Math
'-------------------------------------------------------
Imports GesFineBdd
Imports GesFineIcon
Imports GesFineMsg
Imports GesFineClass
'-------------------------------------------------------
''' <summary>
''' Panel listing the followed securities and accounts in a tree grid. The grid is created in code
''' into the lower pane, and the splitter and column layout are kept in settings.
''' </summary>
Public Class F_SFollow

    ''' <summary>
    ''' Set by SplitterMoving and cleared by SplitterMoved, so a splitter move is saved only when
    ''' the user actually dragged the splitter.
    ''' </summary>
    Private bSizeStopMain As Boolean = False
    ''' <summary>
    ''' Owning graph panel that supplies the grouping combo, the loading routines and the header
    ''' sizes; most members here dereference it without a null check.
    ''' </summary>
    Public oF_SGraph As F_SGraph
    Public Sub New()
        MyBase.New()

        'Cet appel est requis par le concepteur.
        InitializeComponent()

        'Ajoutez une initialisation quelconque après l'appel InitializeComponent().

    End Sub
    'Déclaration des délégations
    Public Delegate Sub Translate_F_SFollowDelegateHandler(oF_SFollow As F_SFollow)
    ''' <summary>
    ''' These delegate types let callers run the translation, presentation and load members through
    ''' the public fields below, including the private Load members.
    ''' </summary>
    Public Delegate Sub Presentation_F_SFollowDelegateHandler(oF_SFollow As F_SFollow)
    Public Delegate Sub LoadParameterDelegateHandler()
    Public Delegate Sub LoadMainDelegateHandler(oRefreshType As RefreshType)
    Public Delegate Sub LoadGraphDelegateHandler(oRefreshType As RefreshType)
    'Déclaration des event
    Public Translate_F_SFollowDelegate As Translate_F_SFollowDelegateHandler = AddressOf Translate_F_SFollow
    Public Presentation_F_SFollowDelegate As Presentation_F_SFollowDelegateHandler = AddressOf Presentation_F_SFollow
    Public LoadParameterDelegate As LoadParameterDelegateHandler = AddressOf LoadParameter
    Public LoadMainDelegate As LoadMainDelegateHandler = AddressOf LoadMain
    Public LoadGraphDelegate As LoadGraphDelegateHandler = AddressOf LoadGraph
    
    ''' <summary>
    ''' Attaches the handlers only while the form is not yet created, so calling this again after
    ''' creation cannot attach a second copy of each handler.
    ''' </summary>
    Public Sub Handler_F_SFollow()
        Try
            If Me.Created = False Then

                AddHandler Me.ContextMenu_TS.Closed, AddressOf LF_CMClosed
                AddHandler Me.L_S_Followed_TS.Click, AddressOf L_S_Followed_ZG_Click 'Afficher/cacher zone 1
                'visualiser le déplacement du slitter
                AddHandler Me.Split_S_Followed1.SplitterMoved, AddressOf LF_SplitterMoved
                AddHandler Me.Split_S_Followed1.SplitterMoving, AddressOf LF_SplitterMoving
                AddHandler Me.Split_S_Followed1.SizeChanged, AddressOf LF_Split_S_Followed1_SizeChanged

                AddHandler Me.TSMI_TS_Collapse.Click, AddressOf LF_TSMI_TS_Collapse_Click
                AddHandler Me.TSMI_TS_Expand.Click, AddressOf LF_TSMI_TS_Expand_Click
                AddHandler Me.TSMI_TS_PerfoSoldBought.Click, AddressOf LF_TSMI_TS_PerfoSoldBought_Click
                AddHandler Me.TSMI_TS_Alert.Click, AddressOf LF_TSMI_TS_Alert_Click

            End If
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message + Environment.NewLine + ex.StackTrace, G_STR, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub
    ''' <summary>
    ''' Returns True on success and False on any exception, without showing a message.
    ''' </summary>
    Public Function Translate_F_SFollow(oF_SFollow As F_SFollow) As Boolean
        Try
            oF_SFollow.L_S_Followed_TS.Text = oRM.GetString("trt_S_Followed_TS")
            ' A new ToolTip is created on each call; AutoPopDelay of 10000 ms keeps the tip
            ' visible for ten seconds.
            Dim oToolTip As New ToolTip
            oToolTip.AutoPopDelay = 10000
            oToolTip.SetToolTip(oF_SFollow.L_S_Followed_TS, oRM.GetString("trt_S_Followed_TS_Tooltip"))
            'Treeview
            If oF_SFollow.IsHandleCreated = True _
                AndAlso oF_SFollow.Split_S_Followed2.Panel2.Controls.Count > 0 Then
                ' The grid exists only after SecurityFollowedGridLoadBuild has put it in Panel2,
                ' so an early call relabels only the menu items and the title label.
                Call Translate_TGV_TS(CType(oF_SFollow.Split_S_Followed2.Panel2.Controls.Item(0), TreeGridView), oF_SFollow.oF_SGraph.ToolStripGroupe)
                Call Update_PluginTables(G_STR, False, MultiOrSingleMode.Multi)
            End If
            'menu contextuel treeview :
            oF_SFollow.TSMI_TS_Expand.Text = oRM.GetString("trt_SG_TS_Expand")
            oF_SFollow.TSMI_TS_Collapse.Text = oRM.GetString("trt_SG_TS_Collapse")
            oF_SFollow.TSMI_TS_PerfoSoldBought.Text = oRM.GetString("trt_SG_TS_PerfoSoldBought")
            oF_SFollow.TSMI_TS_Alert.Text = oRM.GetString("trt_S_Followed_TS_Alert")

            Translate_F_SFollow = True
        Catch ex As Exception
            Translate_F_SFollow = False
        End Try
    End Function
    ''' <summary>
    ''' Applies font, scaling, icons and colours, and returns False if any step throws.
    ''' </summary>
    Public Function Presentation_F_SFollow(oF_SFollow As F_SFollow) As Boolean
        Dim oTGV As TreeGridView
        Try
            ' Scaling resizes the grid columns, so the flag stays raised during it to keep
            ' LF_TGV_TS_ColumnWidthChanged from saving those widths as user choices.
            bGlobalInProgress = True
            'Police
            oF_SFollow.Font = oFontMain
            Call Set_ScalePanel(oF_SFollow, oF_SFollow.Controls, Nothing)

            bGlobalInProgress = False
            ' The minimum height scales with the form's font height: at 13 it gives 25 pixels, and
            ' at 16 it gives 25*16/13 ≈ 30.77, which rounds to 31.
            Me.Split_S_Followed1.Panel2MinSize = 25 * oF_SFollow.CurrentAutoScaleDimensions.Height / 13

            oF_SFollow.L_S_Followed_TS.Cursor = Cursors.Hand
            oF_SFollow.TSMI_TS_Expand.Image = oIcon.ImageList_generic.Images.Item(G_STR_RS1)
            oF_SFollow.TSMI_TS_Collapse.Image = oIcon.ImageList_generic.Images.Item(G_STR_RS)
            oF_SFollow.TSMI_TS_PerfoSoldBought.Image = oIcon.ImageList_generic.Images.Item(G_STR_RS4)
            oF_SFollow.TSMI_TS_Alert.Image = oIcon.ImageList_generic.Images.Item(G_STR_RS7)

            oF_SFollow.Split_S_Followed2.Panel1.BackColor = GesFineColor.ColorBackDark
            oF_SFollow.L_S_Followed_TS.ForeColor = GesFineColor.ColorTextTitle
            'Taille minimum de la première ligne du separator
            oF_SFollow.Split_S_Followed1.Panel1MinSize = oF_SGraph.SplitContLabelValeur.Panel1.Height + oF_SGraph.ToolstripPrincipal.Height

            If oF_SFollow.IsHandleCreated = True _
                AndAlso oF_SFollow.Split_S_Followed2.Panel2.Controls.Count > 0 Then
                oTGV = CType(oF_SFollow.Split_S_Followed2.Panel2.Controls.Item(0), TreeGridView)
                Call Presentation_TGV_TS(oTGV)
            End If

            Presentation_F_SFollow = True
        Catch ex As Exception
            ' The flag is cleared here as well, so a failure during scaling does not leave column
            ' and splitter saving turned off.
            bGlobalInProgress = False
            Presentation_F_SFollow = False
        End Try
    End Function
    ''' <summary>
    ''' Reads the two decimal settings from the security graph plugin's XML file, found under the
    ''' plugin directory in the STR_GraphSecurity folder.
    ''' </summary>
    Private Sub LoadParameter()
        Try
            ' The same guard appears in each Load member, so nothing runs on a form that is not
            ' yet created or is being disposed.
            If Me.Disposing = False AndAlso Me.IsDisposed = False AndAlso Me.Created Then
                A_NbDecimalMax = Run_FunctionStaticFromPlugin(IO.Path.Combine(IO.Path.Combine(oPlugin.Info.DirectoryPath, STR_GraphSecurity), STR_GraphSecurityXml), STR_Setting, "A_NbDecimalMax", Nothing)
                A_NbDecimalDisplay = Run_FunctionStaticFromPlugin(IO.Path.Combine(IO.Path.Combine(oPlugin.Info.DirectoryPath, STR_GraphSecurity), STR_GraphSecurityXml), STR_Setting, "A_NbDecimalDisplay", Nothing)
            End If
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message + Environment.NewLine + ex.StackTrace, G_STR, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub
    'Chargement Graph et gridsecurity
    Private Sub LoadMain(oRefreshType As RefreshType)
        Try
            If Me.Disposing = False AndAlso Me.IsDisposed = False AndAlso Me.Created Then
                Dim bAccountIsMoved As Boolean = True
                If oRefreshType = RefreshType.Header Then bAccountIsMoved = False
                oF_SGraph.SecurityFollowedLoad(oRefreshType, bAccountIsMoved)
            End If
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message + Environment.NewLine + ex.StackTrace, G_STR, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub
    'Chargement courbe pour requête sur action
    Private Sub LoadGraph(oRefreshType As RefreshType)
        Try
            If Me.Disposing = False AndAlso Me.IsDisposed = False AndAlso Me.Created Then
                oF_SGraph.SecurityGraphLoad(oRefreshType, 0)
            End If
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message + Environment.NewLine + ex.StackTrace, G_STR, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub
    ''' <summary>
    ''' Construction de la TOP Security Followed
    ''' </summary>
    ''' <param name="bRebuildTGV"></param>
    ''' <remarks></remarks>
    Public Sub SecurityFollowedGridLoadBuild(strSecurity As SecurityStock, oRefreshType As RefreshType, bRebuildTGV As Boolean)
        Dim arrAccountList As ArrayList
        Dim iLevel As Integer
        Try
            '-------------------------------------------
            'Récupération des TS Followed
            If oRefreshType <> RefreshType.Header Then
                If bRebuildTGV = True Then
                    Dim xTGV_TS As TreeGridView
                    Dim oGroup As TSGroupingBy
                    Dim strCurrentNode As String = String.Empty

                    ' The grid is built new when Panel2 is empty or when running under Mono;
                    ' otherwise the existing grid is cleared and reused.
                    If Me.Split_S_Followed2.Panel2.Controls.Count = 0 OrElse bRunUnderMono = True Then
                        ' Before the old grid is disposed, its expanded-node state is read, but
                        ' only when saved parameters are pending to be restored.
                        If Me.Split_S_Followed2.Panel2.Controls.Count = 1 _
                            AndAlso stParametersSaved <> String.Empty Then
                            strCurrentNode = TreeGridView_GetNodeExpand(CType(Me.Split_S_Followed2.Panel2.Controls.Item(0), TreeGridView))
                        End If
                        xTGV_TS = CType(TGV_BuildTGVTS(), TreeGridView)
                        AddHandler xTGV_TS.CellContentClick, AddressOf LF_TGV_TS_CellContentClick
                        AddHandler xTGV_TS.CellMouseEnter, AddressOf LF_TGV_TS_CellMouseEnter
                        AddHandler xTGV_TS.CellMouseLeave, AddressOf LF_TGV_TS_CellMouseLeave
                        AddHandler xTGV_TS.ColumnWidthChanged, AddressOf LF_TGV_TS_ColumnWidthChanged
                        AddHandler xTGV_TS.ColumnDisplayIndexChanged, AddressOf LF_TGV_TS_ColumnDisplayIndexChanged
                        AddHandler xTGV_TS.MouseDown, AddressOf LF_TGV_TS_MouseDown
                        AddHandler xTGV_TS.LostFocus, AddressOf LF_TGV_TS_Lostfocus
                        xTGV_TS.ContextMenuStrip = Me.ContextMenu_TS
                        Call Translate_TGV_TS(xTGV_TS, oF_SGraph.ToolStripGroupe)
                        ' Column order, widths and visibility are taken from the saved settings
                        ' string before the grid is shown.
                        Call DGV_Apply_DisplayColumn(xTGV_TS.Columns, GetXml_KeyString(XmlDocReference, SubNode_Columns_TGV_S_Followed_TS, G_STR), bGlobalInProgress)

                        If Me.Split_S_Followed2.Panel2.Controls.Count > 0 Then
                            ' The controls are copied to an array first because Clear detaches
                            ' them, and only after that is each one disposed.
                            Dim arrOldControls(Me.Split_S_Followed2.Panel2.Controls.Count - 1) As Control
                            Me.Split_S_Followed2.Panel2.Controls.CopyTo(arrOldControls, 0)
                            Me.Split_S_Followed2.Panel2.Controls.Clear()
                            For Each oOldControl As Control In arrOldControls
                                oOldControl.Dispose()
                            Next
                        End If
                        ' Setting Parent places the new grid as the single control of Panel2,
                        ' which every other member expects to find at index 0.
                        xTGV_TS.Parent = Me.Split_S_Followed2.Panel2
                    Else
                        xTGV_TS = CType(Me.Split_S_Followed2.Panel2.Controls.Item(0), TreeGridView)
                        If stParametersSaved <> String.Empty Then
                            strCurrentNode = TreeGridView_GetNodeExpand(xTGV_TS)
                        End If
                        xTGV_TS.Nodes.Clear()
                        ' On the reuse path the first column header follows the current grouping
                        ' text, because the grid was not rebuilt with new captions.
                        xTGV_TS.Columns.Item(0).HeaderText = oF_SGraph.ToolStripGroupe.SelectedItem.ToString
                    End If
                    '-----------------------------------------------
                    'Ajout des noeud et sous-noeud
                    oGroup = oF_SGraph.ToolStripGroupe.SelectedIndex
                    Dim strAccountCat As String = String.Empty
                    ' strAccountCat is passed in empty and may be filled by the call; only the
                    ' returned account list is used here.
                    arrAccountList = Get_AccountListSecurityCheck(strAccountCat)
                    Call TGV_BuildTreeTSFollowed(xTGV_TS, xTGV_TS.Nodes, oGroup, Date.Today, strSecurity, STR_PastMonthPerf, arrAccountList)
                    Call TGV_CalculTSOp1(xTGV_TS, xTGV_TS.Nodes, True, True, STR_PastMonthPerf, STR_CurrentMonthPerf)
                    ' The grouping sets how many regroup levels to compute: account or security
                    ' category gives 2, account currency gives 1, and any other grouping leaves
                    ' iLevel at 0, so the loop below does not run.
                    Select Case oGroup
                        Case TSGroupingBy.TagAccountCategory, TSGroupingBy.TagSecurityCategory
                            iLevel = 2
                        Case TSGroupingBy.TagAccountDevise
                            iLevel = 1
                    End Select
                    ' Levels are regrouped from the deepest one up; with iLevel 2 the calls run
                    ' for x = 2 and then x = 1.
                    For x As Integer = iLevel To 1 Step -1
                        Call TGV_CalculTSRegroup1(xTGV_TS, xTGV_TS.Nodes, x, Date.Today, True, True)
                    Next
                    ' With no pending saved parameters the default expansion is applied; otherwise
                    ' the state captured before the clear or dispose is restored.
                    If stParametersSaved = String.Empty Then
                        Call TGV_BuildTreeTSExpand(xTGV_TS, True, False, True)
                    Else
                        TreeGridView_SetNodeExpand(xTGV_TS, strCurrentNode)
                    End If
                    ' Clears the automatic selection of the first visible cell after filling.
                    If xTGV_TS.FirstDisplayedCell IsNot Nothing Then xTGV_TS.FirstDisplayedCell.Selected = False
                    ' The pending parameters are used only once, so the next rebuild falls back to
                    ' the default expansion.
                    stParametersSaved = String.Empty
                    Exit Sub 'FIN
                End If
            End If
            ' This path serves header refreshes and calls without a rebuild: it recalculates the
            ' existing nodes in place, passing False where the build path passes True.
            If Me.Split_S_Followed2.Panel2.Controls.Count > 0 Then
                Dim xTGV_TS As TreeGridView
                xTGV_TS = CType(Me.Split_S_Followed2.Panel2.Controls.Item(0), TreeGridView)
                Call TGV_CalculTSOp1(xTGV_TS, xTGV_TS.Nodes, True, False, STR_PastMonthPerf, STR_CurrentMonthPerf)
                Select Case oF_SGraph.ToolStripGroupe.SelectedIndex
                    Case TSGroupingBy.TagAccountCategory, TSGroupingBy.TagSecurityCategory
                        iLevel = 2
                    Case TSGroupingBy.TagAccountDevise
                        iLevel = 1
                End Select
                For k As Integer = iLevel To 1 Step -1
                    Call TGV_CalculTSRegroup1(xTGV_TS, xTGV_TS.Nodes, k, Date.Today, True, False)
                Next
            End If

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message + Environment.NewLine + ex.StackTrace, G_STR, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub
#Region "Event"

    ''' <summary>
    ''' Lets pending window messages run once the context menu has closed.
    ''' </summary>
    Private Sub LF_CMClosed(sender As Object, e As ToolStripDropDownClosedEventArgs)
        Application.DoEvents()
    End Sub
    ''' <summary>
    ''' Collapses or expands one level through the shared tree helpers, and does nothing before the
    ''' grid exists.
    ''' </summary>
    Private Sub LF_TSMI_TS_Collapse_Click(sender As Object, e As EventArgs)
        If Me.Split_S_Followed2.Panel2.Controls.Count > 0 Then
            TreeGridView_Collapse1Level(CType(Me.Split_S_Followed2.Panel2.Controls.Item(0), TreeGridView), 1)
        End If
    End Sub
    Private Sub LF_TSMI_TS_Expand_Click(sender As Object, e As EventArgs)
        If Me.Split_S_Followed2.Panel2.Controls.Count > 0 Then
            TreeGridView_Expand1Level(CType(Me.Split_S_Followed2.Panel2.Controls.Item(0), TreeGridView), 1)
        End If
    End Sub
    Private Sub LF_TSMI_TS_PerfoSoldBought_Click(sender As Object, e As EventArgs)
        ' Passes this panel's window handle to the graph panel's sold/bought performance action.
        oF_SGraph.TS_CG(Me.Handle)
    End Sub
    Private Sub LF_TSMI_TS_Alert_Click(sender As Object, e As EventArgs)
        oF_SGraph.TS_Alert()
    End Sub

    Private Sub LF_TGV_TS_Lostfocus(sender As Object, e As EventArgs)
        ' Switching MultiSelect makes the DataGridView drop its current selection, and setting it
        ' back to True restores multi-selection; this happens only when the global deselect option
        ' is on.
        If bDeSelectOnLostFocusMain = True _
            AndAlso Me.Split_S_Followed2.Panel2.Controls.Count > 0 Then
            'On force la désélection
            Dim xTGV As TreeGridView = CType(Me.Split_S_Followed2.Panel2.Controls.Item(0), TreeGridView)
            xTGV.MultiSelect = False
            xTGV.MultiSelect = True
        End If
    End Sub
    ''' <summary>
    ''' Reads the saved column string, writes the new width for that column index, and stores the
    ''' string back; widths changed by code are skipped.
    ''' </summary>
    Private Sub LF_TGV_TS_ColumnWidthChanged(sender As Object, e As DataGridViewColumnEventArgs)
        'Sauver la largeur de la colonne
        If bGlobalInProgress = True Then Exit Sub
        Dim strColumns As String = GetXml_KeyString(XmlDocReference, SubNode_Columns_TGV_S_Followed_TS, G_STR)
        DGV_Set_DisplayColumnWidth(strColumns, e.Column.Index, e.Column.Width)
        Call SetXml_KeyValue(SubNode_Columns_TGV_S_Followed_TS, strColumns, G_STR)
    End Sub
    ''' <summary>
    ''' All display indexes are rewritten from the live column collection, not only the column that
    ''' raised the event.
    ''' </summary>
    Private Sub LF_TGV_TS_ColumnDisplayIndexChanged(sender As Object, e As DataGridViewColumnEventArgs)
        If bGlobalInProgress = True Then Exit Sub
        'Sauver le display index de la colonne
        If Me.Split_S_Followed2.Panel2.Controls.Count > 0 Then
            Dim strColumns As String = GetXml_KeyString(XmlDocReference, SubNode_Columns_TGV_S_Followed_TS, G_STR)
            DGV_Set_DisplayColumnIndex(CType(Me.Split_S_Followed2.Panel2.Controls.Item(0), TreeGridView).Columns, strColumns)
            Call SetXml_KeyValue(SubNode_Columns_TGV_S_Followed_TS, strColumns, G_STR)
        End If
    End Sub
    ''' <summary>
    ''' Lets a right-click update the selection before the context menu opens.
    ''' </summary>
    Private Sub LF_TGV_TS_MouseDown(sender As Object, e As MouseEventArgs)
        If Me.Split_S_Followed2.Panel2.Controls.Count > 0 Then
            DGV_SelectMouseRight(CType(Me.Split_S_Followed2.Panel2.Controls.Item(0), TreeGridView), e)
        End If
    End Sub

    'Gérer l'affichage header/graph
    Private Sub L_S_Followed_ZG_Click(sender As Object, e As EventArgs)
        ' Toggles the graph/table zones of the top splitter. The helper updates both hide flags
        ' and the distance by reference, and all three are then saved.
        Dim oKeyIndex As Integer = GetXml_KeyInteger(XmlDocReference, SubNode_Splitter1_DistanceKey, G_STR)
        Call Btn_Zone2_Click(Me.Split_S_Followed1, bDisplayWithoutGraph, bDisplayWithoutTS, oKeyIndex, True, bGlobalInProgress)
        Call SetXml_KeyValue(SubNode_Splitter1_DisplayGraphInHideKey, bDisplayWithoutGraph, G_STR)
        Call SetXml_KeyValue(SubNode_Splitter1_DisplayTableTSInHideKey, bDisplayWithoutTS, G_STR)
        Call SetXml_KeyValue(SubNode_Splitter1_DistanceKey, oKeyIndex, G_STR)
    End Sub

    ''' <summary>
    ''' A drag, marked by SplitterMoving, saves the hide flags and distance once when the drag ends;
    ''' a move made by code while a zone is hidden re-applies the zone layout without saving.
    ''' </summary>
    Private Sub LF_SplitterMoved(sender As Object, e As SplitterEventArgs)
        Dim iLastDistance As Integer
        Try
            If bGlobalInProgress = False Then
                If bSizeStopMain = True Then
                    'on fait un seul calcul quand c'est fini 
                    iLastDistance = GetXml_KeyInteger(XmlDocReference, SubNode_Splitter1_DistanceKey, G_STR)
                    Call SplitContainer_SplitterMoved(Me.Split_S_Followed1, bDisplayWithoutGraph, bDisplayWithoutTS, iLastDistance, True, bSizeStopMain, bGlobalInProgress, True)
                    Call SetXml_KeyValue(SubNode_Splitter1_DisplayGraphInHideKey, bDisplayWithoutGraph, G_STR)
                    Call SetXml_KeyValue(SubNode_Splitter1_DisplayTableTSInHideKey, bDisplayWithoutTS, G_STR)
                    Call SetXml_KeyValue(SubNode_Splitter1_DistanceKey, iLastDistance, G_STR)
                    bSizeStopMain = False

                ElseIf bDisplayWithoutGraph = True OrElse bDisplayWithoutTS = True Then
                    Call Display_Zone12(Me.Split_S_Followed1, bDisplayWithoutGraph, bDisplayWithoutTS, 0, False, bGlobalInProgress)

                End If
            End If
        Catch ex As Exception
            ' The drag flag is cleared on failure so the next move made by code is not taken for a
            ' user drag.
            bSizeStopMain = False
            oMsg.ShowDialog(ex.Message + Environment.NewLine + ex.StackTrace, G_STR, MessageBoxButtons.OK, MessageBoxIcon.None)

        End Try
    End Sub
    Private Sub LF_SplitterMoving(sender As Object, e As SplitterCancelEventArgs)
        bSizeStopMain = True
    End Sub
    ''' <summary>
    ''' While the table is hidden, the graph pane is stretched to the full splitter width on resize.
    ''' </summary>
    Private Sub LF_Split_S_Followed1_SizeChanged(sender As Object, e As EventArgs)
        If bGlobalInProgress = True Then Exit Sub
        If bDisplayWithoutTS = True Then
            Me.Split_S_Followed2.Panel1.Size = New System.Drawing.Size(Me.Split_S_Followed1.Width, Me.Split_S_Followed2.Panel1.Height)
        ElseIf bDisplayWithoutGraph = True Then

        End If

    End Sub

#End Region
#Region "Table calcul TWR"

    ''' <summary>
    ''' Only a click in the first column of a data row (not the header row, index -1) is handled,
    ''' and only on account-level nodes: level 2 when grouped by account category, level 1 when
    ''' grouped by security category.
    ''' </summary>
    Private Sub LF_TGV_TS_CellContentClick(sender As Object, e As DataGridViewCellEventArgs)
        Try
            Dim strAccountGeoStockInfo As String
            Dim oTSTag As TSTag
            Dim bNodeLeveMatch As Boolean
            Dim xTGV_TSNode As TreeGridNode
            Dim oGroup As TSGroupingBy

            If e.RowIndex <> -1 AndAlso e.ColumnIndex = CType(sender, DataGridView).Columns.Item(0).Index Then
                xTGV_TSNode = CType(sender, TreeGridView).GetNodeForRow(e.RowIndex)
                oTSTag = CType(xTGV_TSNode.Tag, TSTag)
                oGroup = Me.oF_SGraph.ToolStripGroupe.SelectedIndex
                bNodeLeveMatch = False
                Select Case oGroup
                    Case TSGroupingBy.TagAccountCategory
                        If xTGV_TSNode.Level = 2 Then bNodeLeveMatch = True
                    Case TSGroupingBy.TagSecurityCategory
                        If xTGV_TSNode.Level = 1 Then bNodeLeveMatch = True
                End Select
                If bNodeLeveMatch = True Then
                    ' Bank, cash, distribution, expense and income accounts open the bank account
                    ' view, and security accounts open the positions view. Both use the same key
                    ' string made from STR_Bank, 100 underscore characters, the account id and 50
                    ' more underscore characters; other kinds do nothing.
                    Select Case oTSTag.strAccount.Kind
                        Case AType.Bank, AType.Cash, AType.Distribution, AType.Expense, AType.Income
                            strAccountGeoStockInfo = STR_Bank & New String(STR_UNDERSCORE_CH, 100) & oTSTag.strAccount.iIdAccount & New String(STR_UNDERSCORE_CH, 50)
                            Select_PluginMain(STR_AccountBank, True, strAccountGeoStockInfo)
                        Case AType.Security
                            strAccountGeoStockInfo = STR_Bank & New String(STR_UNDERSCORE_CH, 100) & oTSTag.strAccount.iIdAccount & New String(STR_UNDERSCORE_CH, 50)
                            Select_PluginMain(STR_AccountPositions, True, strAccountGeoStockInfo)
                    End Select

                End If
            End If
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message + Environment.NewLine + ex.StackTrace, G_STR, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Uses the same column and level test as the click handler, so only cells that respond to a
    ''' click get the hand cursor, underlined font and link colour.
    ''' </summary>
    Private Sub LF_TGV_TS_CellMouseEnter(sender As Object, e As DataGridViewCellEventArgs)
        Dim bNodeLeveMatch As Boolean
        Dim xTGVCurrent As DataGridView
        Dim xTWR_TSNode As TreeGridNode
        Dim oGroup As TSGroupingBy
        Try
            If e.RowIndex <> -1 AndAlso e.ColumnIndex = CType(sender, DataGridView).Columns.Item(0).Index Then
                xTGVCurrent = CType(sender, DataGridView)
                xTWR_TSNode = CType(xTGVCurrent, TreeGridView).GetNodeForRow(e.RowIndex)
                oGroup = Me.oF_SGraph.ToolStripGroupe.SelectedIndex
                bNodeLeveMatch = False
                Select Case oGroup
                    Case TSGroupingBy.TagAccountCategory
                        If xTWR_TSNode.Level = 2 Then bNodeLeveMatch = True
                    Case TSGroupingBy.TagSecurityCategory
                        If xTWR_TSNode.Level = 1 Then bNodeLeveMatch = True
                End Select
                If bNodeLeveMatch = True Then
                    xTGVCurrent.Cursor = Cursors.Hand
                    xTGVCurrent.Rows.Item(e.RowIndex).Cells(e.ColumnIndex).Style.Font = New Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Underline))
                    xTGVCurrent.Rows.Item(e.RowIndex).Cells(e.ColumnIndex).Style.ForeColor = GesFineColor.ColorLink
                End If
            End If

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message + Environment.NewLine + ex.StackTrace, G_STR, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Undoes the hover styling for the same cells by restoring the regular font, the normal text
    ''' colour and the default cursor.
    ''' </summary>
    Private Sub LF_TGV_TS_CellMouseLeave(sender As Object, e As DataGridViewCellEventArgs)
        Dim bNodeLeveMatch As Boolean
        Dim xTGVCurrent As DataGridView
        Dim xTWR_TSNode As TreeGridNode
        Dim oGroup As TSGroupingBy

        Try
            If e.RowIndex <> -1 AndAlso e.ColumnIndex = CType(sender, DataGridView).Columns.Item(0).Index Then
                xTGVCurrent = CType(sender, DataGridView)
                xTWR_TSNode = CType(xTGVCurrent, TreeGridView).GetNodeForRow(e.RowIndex)
                oGroup = Me.oF_SGraph.ToolStripGroupe.SelectedIndex
                bNodeLeveMatch = False
                Select Case oGroup
                    Case TSGroupingBy.TagAccountCategory
                        If xTWR_TSNode.Level = 2 Then bNodeLeveMatch = True
                    Case TSGroupingBy.TagSecurityCategory
                        If xTWR_TSNode.Level = 1 Then bNodeLeveMatch = True
                End Select
                If bNodeLeveMatch = True Then
                    xTGVCurrent.Rows.Item(e.RowIndex).Cells(e.ColumnIndex).Style.Font = New Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Regular))
                    xTGVCurrent.Rows.Item(e.RowIndex).Cells(e.ColumnIndex).Style.ForeColor = GesFineColor.ColorText
                    xTGVCurrent.Cursor = Cursors.Default
                End If
            End If

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message + Environment.NewLine + ex.StackTrace, G_STR, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try

    End Sub


#End Region

End Class
