' Shows a grid of live security quotes. Load_Main copies rows from the shared S_LIVE table into
' the S_MAIN table, keeping only securities checked in two plugin tree views and ordering them by
' the column that carries the sort glyph. The grid never holds data itself: its RowCount follows
' S_MAIN, and CellValueNeeded, CellToolTipTextNeeded and CellFormatting read S_MAIN row by row
' index. Handler_F_SLive wires the events, and Translate_F_SLive and Presentation_F_SLive set
' texts and styles. Column layout and sort changes are written to the "SLiveStock_List" XML key.
' Most handlers do nothing while SecurityLiveVariable.bGlobalInProgress is set.
Imports System.IO

Imports GesFineBdd.BddMod
Imports GesFineBdd.GesFineColor
Imports PluginUIInterface

Public Class F_SLive


    ''' <summary>
    ''' Load_Main sets this to the tree returned by the "Treeview_SubClassToDisplayAll_GesFine.dll"
    ''' plugin, and it keeps its last value when that plugin is not found.
    ''' S_Live_Classification_Changed reads it to name the cls column, and the cls cell values read
    ''' it too. It is Nothing until that plugin has been found once.
    ''' </summary>
    Private oTreeView_Market As System.Windows.Forms.TreeView
    ''' <summary>
    ''' Holds one entry per top-level node of oTreeView_Market, and entry i belongs to node i.
    ''' Load_Main resizes and refills it on each pass that finds the sub-class plugin; for example,
    ''' three class nodes give indexes 0 to 2. The cls column passes it, together with the combo's
    ''' selected index, to Get_ClassificationListSubClassLabel.
    ''' </summary>
    Private stColumnSub() As String = {}
    ''' <summary>
    ''' Holds the security IDs returned by Get_SecurityIdInPortFolio. It is refreshed on every
    ''' Load_Main pass where S_LIVE exists, before any rows are imported. The InP column tests each
    ''' row's SECU_ID against it.
    ''' </summary>
    Private oListInvest As ArrayList


    ''' <summary>
    ''' InitializeComponent only builds the controls; the event handlers are attached later by
    ''' Handler_F_SLive.
    ''' </summary>
    Public Sub New()

        ' Cet appel est requis par le concepteur.
        InitializeComponent()

    End Sub


    ''' <summary>
    ''' Each public delegate field is bound at construction to one of this form's methods. Code that
    ''' holds the form can therefore run private methods such as Load_Main, Load_F_SLiveParameter
    ''' and Btn_S_Live_Erase_Click through these fields.
    ''' </summary>
    Delegate Sub Translate_F_SLiveDelegateHandler(ByVal oF_SLive As F_SLive)
    Public Translate_F_SLiveDelegate As New Translate_F_SLiveDelegateHandler(AddressOf Translate_F_SLive)
    Delegate Sub Presentation_F_SLiveDelegateHandler(ByVal oF_SLive As F_SLive)
    Public Presentation_F_SLiveDelegate As New Presentation_F_SLiveDelegateHandler(AddressOf Presentation_F_SLive)
    Delegate Sub LoadParameterDelegateHandler()
    Public LoadParameterDelegate As New LoadParameterDelegateHandler(AddressOf Load_F_SLiveParameter)
    Delegate Sub LoadMainDelegateHandler(ByVal oRefreshType As RefreshType)
    Public LoadMainDelegate As New LoadMainDelegateHandler(AddressOf Load_Main)
    Delegate Sub Btn_S_Live_Erase_ClickDelegateHandler(ByVal sender As System.Object, ByVal e As System.EventArgs)
    Public Btn_S_Live_Erase_ClickDelegate As New Btn_S_Live_Erase_ClickDelegateHandler(AddressOf Btn_S_Live_Erase_Click)

    ''' <summary>
    ''' The Created check limits wiring to the time before the form's control is created; once the
    ''' form exists, a call does nothing, so handlers are not attached again.
    ''' </summary>
    Public Sub Handler_F_SLive()
        Try
            If Not Me.Created Then

                ' Changing the classification combo renames the cls column header and repaints
                ' that column.
                AddHandler TSCB_S_LiveClass.SelectedIndexChanged, AddressOf S_Live_Classification_Changed

                AddHandler Btn_S_Live_Erase.Click, AddressOf Btn_S_Live_Erase_Click

                AddHandler Btn_S_LiveCalc.Click, AddressOf Btn_S_Live_Calc_Click

                ' These grid events all read S_MAIN by row index, so they depend on Load_Main
                ' keeping RowCount in line with that table.
                AddHandler DGV_S_Live.CellValueNeeded, AddressOf DGV_S_Live_CellValueNeeded
                AddHandler DGV_S_Live.CellFormatting, AddressOf DGV_S_Live_CellFormatting
                AddHandler DGV_S_Live.CellToolTipTextNeeded, AddressOf DGV_S_Live_CellToolTipTextNeeded
                AddHandler DGV_S_Live.ColumnHeaderMouseClick, AddressOf DGV_S_Live_ColumnHeaderMouseClick
                AddHandler DGV_S_Live.CellContentClick, AddressOf DGV_S_Live_CellContentClick
                AddHandler DGV_S_Live.CellMouseEnter, AddressOf DGV_S_Live_CellMouseEnter
                AddHandler DGV_S_Live.CellMouseLeave, AddressOf DGV_S_Live_CellMouseLeave
                AddHandler DGV_S_Live.LostFocus, AddressOf DGV_S_Live_LostFocus

                ' Column choice, reset, width and order changes are all stored under the XML key
                ' "SLiveStock_List".
                AddHandler TSMI_S_LiveColumnDisplay.Click, AddressOf DGV_S_Live_ColumnSetting
                AddHandler TSMI_S_LiveColumnReset.Click, AddressOf DGV_S_Live_ColumnReset
                AddHandler DGV_S_Live.ColumnWidthChanged, AddressOf DGV_S_Live_ColumnWidthChanged
                AddHandler DGV_S_Live.ColumnDisplayIndexChanged, AddressOf DGV_S_Live_ColumnDisplayIndexChanged

                ' The print menu refreshes its profile list and print name each time it opens.
                AddHandler TSMI_Print.DropDownOpening, AddressOf Btn_Grid_Print_Dropdownopening
                AddHandler TSMI_PrintProfile.Click, AddressOf Btn_Grid_Print_PrintProfile_Click
                AddHandler TSMI_PageSetup.Click, AddressOf Btn_Grid_Print_PageSetup_Click
                AddHandler TSMI_PrintPreview.Click, AddressOf Btn_Grid_Print_Preview_Click
                AddHandler TSMI_PrintRun.Click, AddressOf Btn_Grid_Print_Print_Click
            End If
        Catch ex As Exception
            ' Every handler in this form reports errors the same way: the message and stack trace
            ' in a dialog titled with the plugin's file name.
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "Livestock_List_GesFine.DLL", MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Sets localized texts on the form passed in, which need not be Me. It returns True when all
    ''' assignments succeed. If any lookup or assignment throws, it returns False and the controls
    ''' after that point keep their old text.
    ''' </summary>
    Public Function Translate_F_SLive(ByVal oF_SLive As F_SLive) As Boolean
        Try
            oF_SLive.TSL_S_Live_Filter.Text = oRM.GetString("F_S_LiveStock")
            oF_SLive.TSL_S_LiveClass.Text = oRM.GetString("Classification")

            oF_SLive.Btn_S_Live_Erase.ToolTipText = oRM.GetString("F_S_Live_TicketCreate")
            oF_SLive.Btn_S_LiveCalc.Text = oRM.GetString("F_S_LiveCalculator")

            oF_SLive.TSMI_S_LiveColumn.Text = oRM.GetString("F_PrintFavoriteMarket_Lbl")
            oF_SLive.TSMI_S_LiveColumnDisplay.Text = oRM.GetString("F_PrintFavoriteMarket_View_Selection_Lbl")
            oF_SLive.TSMI_S_LiveColumnReset.Text = oRM.GetString("F_PrintFavoriteMarket_View_Disable_Lbl")

            oF_SLive.TSMI_Print.Text = oRM.GetString("F_PrintPrintGrid_Lbl")
            oF_SLive.TSMI_PrintProfile.Text = oRM.GetString("F_PrintPrintGrid_PrintProfile_Lbl")
            oF_SLive.TSMI_PageSetup.Text = oRM.GetString("F_PageSetup_Lbl")
            oF_SLive.TSMI_PrintPreview.Text = oRM.GetString("F_PrintPreview_Lbl")
            oF_SLive.TSMI_PrintRun.Text = oRM.GetString("F_PrintPrint")
            oF_SLive.TSMI_PrintName.ToolTipText = oRM.GetString("F_PrintPrintName_ToolTip")

            ' The icon columns i, InP, sa and s get an empty header; their meaning is given only
            ' through the column tooltip.
            oF_SLive.DGV_S_Live_i.HeaderText = String.Empty
            oF_SLive.DGV_S_Live_i.ToolTipText = oRM.GetString("Grid_SS_Live_sa_Tooltip")
            oF_SLive.DGV_S_Live_InP.HeaderText = String.Empty
            oF_SLive.DGV_S_Live_InP.ToolTipText = oRM.GetString("Grid_SS_Live_InP_Tooltip")
            oF_SLive.DGV_S_Live_f_d.HeaderText = oRM.GetString("F_SecurityList_Grid_S_Live_Col_FD_Title")
            oF_SLive.DGV_S_Live_sa.HeaderText = String.Empty
            oF_SLive.DGV_S_Live_sa.ToolTipText = oRM.GetString("F_SecurityList_PF_Grid_Col_F_D_Alert_Tooltip")

            oF_SLive.DGV_S_Live_id_is.HeaderText = oRM.GetString("F_S_Live_Grid_Col_id_is_Title")
            oF_SLive.DGV_S_Live_id_cn.HeaderText = oRM.GetString("Grid_PF_Col_N_Code_Title")
            oF_SLive.DGV_S_Live_f_e.HeaderText = oRM.GetString("F_S_Live_Grid_Col_f_e_Title")
            oF_SLive.DGV_S_Live_d.HeaderText = oRM.GetString("Grid_Col_Date_Title")
            oF_SLive.DGV_S_Live_s.HeaderText = String.Empty
            oF_SLive.DGV_S_Live_s.ToolTipText = oRM.GetString("F_SecurityList_PF_Grid_Col_S_Type_Invest_Lbl_ToolTip")
            oF_SLive.DGV_S_Live_f_g.HeaderText = oRM.GetString("F_SecurityList_PF_Grid_Col_P_Varia_Title")
            oF_SLive.DGV_S_Live_v.HeaderText = oRM.GetString("F_S_Live_Grid_Col_v_Title")
            oF_SLive.DGV_S_Live_f_p.HeaderText = oRM.GetString("F_S_Live_Grid_Col_f_p_Title")
            oF_SLive.DGV_S_Live_f_b.HeaderText = oRM.GetString("F_S_Live_Grid_Col_f_b_Title")
            oF_SLive.DGV_S_Live_f_h.HeaderText = oRM.GetString("F_S_Live_Grid_Col_f_h_Title")
            oF_SLive.DGV_S_Live_f_l.HeaderText = oRM.GetString("F_S_Live_Grid_Col_f_l_Title")
            oF_SLive.DGV_S_Live_f_v.HeaderText = oRM.GetString("F_S_Live_Grid_Col_f_v_Title")

            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Applies fonts, colors, icons and alignments to the form passed in. It follows the same
    ''' True/False pattern as Translate_F_SLive: False means an assignment threw and the remaining
    ''' controls were left unstyled.
    ''' </summary>
    Public Function Presentation_F_SLive(ByVal oF_SLive As F_SLive) As Boolean
        Try
            oF_SLive.Font = oFontMain
            ' The filter label's font is built from oFontMain's name and size, with Bold passed to
            ' Set_FontStyleAddOnly together with the main style.
            oF_SLive.TSL_S_Live_Filter.Font = New Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))

            ' TSL_S_Live_Filter is the label that Load_Main shows when a tree check returns False,
            ' and these colors make it stand out.
            oF_SLive.TSL_S_Live_Filter.ForeColor = ColorTextTitle
            oF_SLive.TSL_S_Live_Filter.BackColor = ColorBackFlash
            oF_SLive.TSL_S_LiveClass.ForeColor = ColorTextControl

            oF_SLive.Btn_S_Live_Erase.Image = oIcon.ImageList_generic.Images("icon_erase.ico")
            oF_SLive.TSMI_Print.Image = oIcon.ImageList_graphmenu.Images("icon_print.ico")

            oF_SLive.TSMI_PrintProfile.Image = oIcon.ImageList_generic.Images("icon_profile.ico")
            oF_SLive.TSMI_PageSetup.Image = oIcon.ImageList_graphmenu.Images("icon_pagesetup.ico")
            oF_SLive.TSMI_PrintPreview.Image = oIcon.ImageList_graphmenu.Images("icon_printpreview.ico")
            oF_SLive.TSMI_PrintRun.Image = oIcon.ImageList_graphmenu.Images("icon_print.ico")

            oF_SLive.TSMI_PrintName.ForeColor = ColorTextSelect

            oF_SLive.TSMI_Print.DropDownDirection = ToolStripDropDownDirection.BelowLeft

            ' Only f_d and cls set their header alignment as well as their cell alignment.
            oF_SLive.DGV_S_Live_f_d.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            oF_SLive.DGV_S_Live_f_d.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft

            oF_SLive.DGV_S_Live_d.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            oF_SLive.DGV_S_Live_id_cn.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            oF_SLive.DGV_S_Live_cls.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            oF_SLive.DGV_S_Live_cls.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            oF_SLive.DGV_S_Live_id_is.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            ' The grid-wide ForeColor is the default for all cells; the per-column colors below
            ' override it. CellMouseLeave restores ColorText for f_d and ColorTextValueDark for
            ' id_cn, which match these values.
            oF_SLive.DGV_S_Live.ForeColor = ColorText
            oF_SLive.DGV_S_Live_id_is.DefaultCellStyle.ForeColor = ColorTextValueDark
            oF_SLive.DGV_S_Live_id_cn.DefaultCellStyle.ForeColor = ColorTextValueDark
            oF_SLive.DGV_S_Live_f_e.DefaultCellStyle.ForeColor = ColorTextValue
            oF_SLive.DGV_S_Live_f_p.DefaultCellStyle.ForeColor = ColorTextValueDark
            oF_SLive.DGV_S_Live_f_b.DefaultCellStyle.ForeColor = ColorTextValueDark
            oF_SLive.DGV_S_Live_f_h.DefaultCellStyle.ForeColor = ColorTextValueDark
            oF_SLive.DGV_S_Live_f_l.DefaultCellStyle.ForeColor = ColorTextValueDark

            ' Presentation_DGVReadOnly runs after the per-column settings above.
            Presentation_DGVReadOnly(oF_SLive.DGV_S_Live)

            oF_SLive.Btn_S_LiveCalc.Image = oIcon.ImageList_generic.Images("icon_calc.ico")

            oF_SLive.TSMI_S_LiveColumn.Image = oIcon.ImageList_generic.Images("icon_columns.ico")
            oF_SLive.TSMI_S_LiveColumn.DropDownDirection = ToolStripDropDownDirection.BelowLeft

            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function


    ''' <summary>
    ''' Fills the classification combo for the live list, passing the stored classification id and
    ''' the in-progress flag. It runs only on a form that is created and not being disposed.
    ''' </summary>
    Private Sub Load_F_SLiveParameter()
        Try
            If Not Me.Disposing AndAlso Not Me.IsDisposed AndAlso Me.Created Then

                Get_ClassificationCombo(TSCB_S_LiveClass.ComboBox, "ClassificationLive", True, SecurityLiveSetting.iIdClassification, SecurityLiveVariable.bGlobalInProgress)

                ' When the combo ends up with no selection, the stored id is reset to 0, and
                ' S_Live_Classification_Changed treats 0 as "use the default cls header".
                If TSCB_S_LiveClass.SelectedIndex = -1 Then
                    SecurityLiveSetting.iIdClassification = 0
                End If
            End If

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "Livestock_List_GesFine.dll", MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds S_MAIN from S_LIVE and refreshes the grid, then sends the row count to the main
    ''' status bar. Callers either pass a refresh type or set SecurityLiveSetting.bOnlySortData
    ''' first to ask for a reorder only. The flag is cleared again before the method ends.
    ''' </summary>
    Private Sub Load_Main(ByVal oRefreshType As GesFineBdd.BddMod.RefreshType)
        Try
            If Not Me.Disposing AndAlso Not Me.IsDisposed AndAlso Me.Created Then

                ' Without S_LIVE, only the cls header is refreshed and the filter label is hidden;
                ' S_MAIN and RowCount are left as they were.
                If oDataSetLive.Tables("S_LIVE") IsNot Nothing Then

                    ' S_MAIN is created once, as an empty clone of S_LIVE's columns renamed to
                    ' S_MAIN. Later calls only clear its rows, so its columns stay as S_LIVE's
                    ' were on the first call.
                    If oDataSetMain.Tables("S_MAIN") Is Nothing Then

                        Dim oDataTable As DataTable = oDataSetLive.Tables("S_LIVE").Clone()

                        oDataTable.TableName = "S_MAIN"

                        oDataSetMain.Tables.Add(oDataTable)
                    Else
                        oDataSetMain.Tables("S_MAIN").Clear()
                    End If

                    ' The sort expression comes from whichever column currently shows a sort
                    ' glyph. With no glyph, or a glyph on any other column, the order is date
                    ' descending then VALUE_ID.
                    Dim oDataGridViewColumn As DataGridViewColumn = DGV_Get_ColumnWithGlyph(DGV_S_Live)

                    Dim stSortInDict As String

                    If oDataGridViewColumn IsNot Nothing Then
                        ' The glyph direction does not map the same way for every column. An
                        ' Ascending glyph on f_d gives DATE_GLOBAL_ORDER DESC, and on f_v it gives
                        ' VALUE_VOLUME DESC, while on f_g it gives VALUE_VARIATION ASC. For
                        ' example, an ascending glyph on f_v lists the largest volume first.
                        Select Case oDataGridViewColumn.Name
                            Case DGV_S_Live_f_d.Name
                                If DGV_S_Live_f_d.HeaderCell.SortGlyphDirection = SortOrder.Ascending Then
                                    stSortInDict = "DATE_GLOBAL_ORDER DESC, VALUE_ID ASC"
                                Else
                                    stSortInDict = "DATE_GLOBAL_ORDER ASC, VALUE_ID ASC"
                                End If
                            Case DGV_S_Live_f_g.Name
                                If DGV_S_Live_f_g.HeaderCell.SortGlyphDirection = SortOrder.Ascending Then
                                    stSortInDict = "VALUE_VARIATION ASC"
                                Else
                                    stSortInDict = "VALUE_VARIATION DESC"
                                End If
                            Case DGV_S_Live_f_v.Name
                                If DGV_S_Live_f_v.HeaderCell.SortGlyphDirection = SortOrder.Ascending Then
                                    stSortInDict = "VALUE_VOLUME DESC"
                                Else
                                    stSortInDict = "VALUE_VOLUME ASC"
                                End If
                            Case Else
                                stSortInDict = "DATE_GLOBAL_ORDER DESC, VALUE_ID ASC"
                        End Select
                    Else
                        stSortInDict = "DATE_GLOBAL_ORDER DESC, VALUE_ID ASC"
                    End If

                    ' The watch-market tree supplies which securities to show: the id of the
                    ' checked list, then the IDs checked in that list. Without the plugin, the
                    ' filter stays empty and S_MAIN stays empty.
                    Dim oPlugin As Object = Get_Plugin("Treeview_WatchMarket_GesFine.DLL", True)
                    Dim oTreeView_WatchMarket As System.Windows.Forms.TreeView = Nothing
                    Dim FilterStringInDicFromAfterCheckBytWatchMarket As String = String.Empty
                    Dim bValue1 As Boolean = True

                    If oPlugin IsNot Nothing Then

                        oTreeView_WatchMarket = CType(CType(oPlugin, IPlugin).ReturnControlOfItems(), TreeView)

                        Dim iIdList As Integer = Get_SecurityListCheck(oTreeView_WatchMarket, String.Empty).iIdList
                        ' This string is later placed inside "SECU_ID IN (...)", so it must be a
                        ' list fit for a DataTable filter expression.
                        FilterStringInDicFromAfterCheckBytWatchMarket = Get_SecurityListIdCheckedFromIdList(oTreeView_WatchMarket, iIdList, True)

                        ' Mise a jour valeur class
                        If oTreeView_WatchMarket.Nodes(iIdList.ToString) IsNot Nothing Then
                            ' bValue1 keeps the result of Treeview_CtrlAllCheckUnCheck over the
                            ' list's child nodes; a False result later shows the filter label.
                            bValue1 = Treeview_CtrlAllCheckUnCheck(True, oTreeView_WatchMarket.Nodes(iIdList.ToString).Nodes, 1)
                        End If

                    End If

                    ' The sub-class tree narrows the filter further and feeds the cls column.
                    oPlugin = Get_Plugin("Treeview_SubClassToDisplayAll_GesFine.dll", True)

                    Dim bValue As Boolean = True
                    If oPlugin IsNot Nothing Then

                        oTreeView_Market = CType(CType(oPlugin, IPlugin).ReturnControlOfItems(), TreeView)

                        ' bValue keeps the result of Treeview_CtrlAllCheckUnCheck on this tree's
                        ' top nodes. Like bValue1, a False result shows the filter label.
                        bValue = Treeview_CtrlAllCheckUnCheck(True, oTreeView_Market.Nodes, 1)

                        ' With no nodes, ReDim to -1 gives an empty array, so stColumnSub never
                        ' keeps stale entries from an earlier tree.
                        ReDim stColumnSub(oTreeView_Market.Nodes.Count - 1)
                        If oTreeView_Market IsNot Nothing Then
                            Dim i As Integer = 0
                            For Each nodeClass As TreeNode In oTreeView_Market.Nodes
                                ' Each top node's Tag must hold a Classification, because its
                                ' iClassification selects the sub-class list stored at the node's
                                ' index.
                                stColumnSub(i) = Get_ClassificationListIdSubClassFromClass(oTreeView_Market, CType(oTreeView_Market.Nodes(i).Tag, Classification).iClassification)
                                i = i + 1
                            Next
                        End If

                    End If

                    ' FilterStringClass is built from the sub-class tree and the watch-market ID
                    ' list. When it is not empty, it is combined into the watch-market list
                    ' through Get_ListFilter with FilterType.OnlyFilterIn.
                    Dim FilterStringClass As String = Get_ClassificationListIdSecurity(oTreeView_Market, FilterStringInDicFromAfterCheckBytWatchMarket)
                    If FilterStringClass <> String.Empty Then FilterStringInDicFromAfterCheckBytWatchMarket = Get_ListFilter(FilterStringInDicFromAfterCheckBytWatchMarket, FilterStringClass, FilterType.OnlyFilterIn)

                    ' Masque Alert si nouvelle Classe
                    If bValue = False OrElse bValue1 = False Then
                        TSL_S_Live_Filter.Visible = True
                    Else
                        TSL_S_Live_Filter.Visible = False
                    End If

                    ' This is refreshed before the rows are imported, so the InP icons match the
                    ' portfolio at the time of this reload.
                    oListInvest = Get_SecurityIdInPortFolio()


                    ' An empty filter leaves S_MAIN empty after the Clear above, so the grid shows
                    ' zero rows instead of every row of S_LIVE.
                    If FilterStringInDicFromAfterCheckBytWatchMarket <> String.Empty Then

                        ' DataTable.Select applies both the ID filter and the sort chosen above.
                        ' ImportRow then copies each row into S_MAIN in that order, and
                        ' AcceptChanges marks the copies unchanged.
                        Dim oDataRows() As DataRow = oDataSetLive.Tables("S_LIVE").Select("SECU_ID IN (" & FilterStringInDicFromAfterCheckBytWatchMarket & ")", stSortInDict)

                        For Each oDataRow As DataRow In oDataRows
                            oDataSetMain.Tables("S_MAIN").ImportRow(oDataRow)
                        Next

                        oDataSetMain.Tables("S_MAIN").AcceptChanges()

                    End If


                    ' A full rebuild runs when the refresh type is not DisplayGridView, or when
                    ' bNeedUpdateDataSecurityOfLive is set, but never in sort-only mode. For
                    ' example, a header click sets bOnlySortData and calls
                    ' Load_Main(RefreshType.All). S_MAIN is refilled in the new order, but only
                    ' Invalidate runs, and the cells re-read their values by row index.
                    If (oRefreshType <> RefreshType.DisplayGridView OrElse bNeedUpdateDataSecurityOfLive = True) AndAlso SecurityLiveSetting.bOnlySortData = False Then

                        Load_SecurityClassSubClass("INVEST", FilterStringInDicFromAfterCheckBytWatchMarket)
                        S_Live_Classification_Changed(Nothing, Nothing)
                        ' Setting RowCount to 0 before the new count makes the grid drop every row
                        ' and recreate them, rather than only adding or removing the difference.
                        DGV_S_Live.RowCount = 0
                        If oDataSetMain.Tables("S_MAIN") IsNot Nothing Then
                            DGV_S_Live.RowCount = oDataSetMain.Tables("S_MAIN").Rows.Count
                        End If

                        ' The grid selects its first displayed cell after rows are recreated, and
                        ' this clears that selection.
                        If DGV_S_Live.FirstDisplayedCell IsNot Nothing Then
                            DGV_S_Live.FirstDisplayedCell.Selected = False
                        End If
                    Else
                        DGV_S_Live.Invalidate()
                    End If

                    ' Clearing the flag here means the next call does a full rebuild unless a
                    ' caller sets the flag again.
                    SecurityLiveSetting.bOnlySortData = False

                Else
                    S_Live_Classification_Changed(Nothing, Nothing)
                    TSL_S_Live_Filter.Visible = False
                End If


                ' The status text uses the grid's RowCount. On the sort-only path this is the
                ' count left from the last full rebuild.
                Dim stTextLbl As String = SpaceEx(1) & String.Format(oRM.GetString("Texte_F_S_Live"), DGV_S_Live.RowCount)

                Dim stCurrencyCodePF As String = String.Empty

                ' Calls the static F_Main_TSStatusUpdate of GFForPluginClass in the main
                ' executable, passing the plugin name, the status text and an empty currency code.
                Run_SubStaticFromPlugin(Path.Combine(My.Application.Info.DirectoryPath, GFExeName), GFForPluginClass, "F_Main_TSStatusUpdate", New Object() {"Livestock_List_GesFine.DLL", stTextLbl, stCurrencyCodePF})

                Run_SubStaticFromPlugin(Path.Combine(My.Application.Info.DirectoryPath, "BoutonsPlugins.dll"), "BoutonsPlugins.BoutonsPlugins", "ShowReadOnlyView", New Object() {True})

            End If

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "Livestock_List_GesFine.DLL", MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Resets both plugin trees (sub-class first, then watch market), then runs a full reload so
    ''' the grid reflects the cleared checks, and finally calls Update_PluginDone for this plugin.
    ''' </summary>
    Private Sub Btn_S_Live_Erase_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            Dim oPlugin As Object = Get_Plugin("Treeview_SubClassToDisplayAll_GesFine.dll", False)
            If oPlugin IsNot Nothing Then
                CType(oPlugin, IPlugin).ResetData()
            End If

            oPlugin = Get_Plugin("Treeview_WatchMarket_GesFine.DLL", False)
            If oPlugin IsNot Nothing Then
                CType(oPlugin, IPlugin).ResetData()
            End If

            Load_Main(RefreshType.All)
            Update_PluginDone("Livestock_List_GesFine.DLL")

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "Livestock_List_GesFine.DLL", MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Stores the selected classification and renames the cls header. With no selection,
    ''' SelectedValue is Nothing and CInt gives 0, so the default header is used. For example, a
    ''' selected value of 4 uses the text of the node keyed "4" in oTreeView_Market, if that node
    ''' exists.
    ''' </summary>
    Private Sub S_Live_Classification_Changed(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            If Not SecurityLiveVariable.bGlobalInProgress Then

                SecurityLiveSetting.iIdClassification = CInt(TSCB_S_LiveClass.ComboBox.SelectedValue)

                If SecurityLiveSetting.iIdClassification > 0 AndAlso oTreeView_Market IsNot Nothing AndAlso oTreeView_Market.Nodes(CInt(TSCB_S_LiveClass.ComboBox.SelectedValue).ToString) IsNot Nothing Then
                    DGV_S_Live_cls.HeaderText = oTreeView_Market.Nodes(CInt(TSCB_S_LiveClass.ComboBox.SelectedValue).ToString).Text
                Else
                    DGV_S_Live_cls.HeaderText = oRM.GetString("F_S_Live_Grid_Col_cls_Title")
                End If

                ' Repainting only this column makes its cells ask CellValueNeeded again, and that
                ' handler now reads the new combo index.
                DGV_S_Live.InvalidateColumn(DGV_S_Live_cls.Index)
            End If

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "Livestock_List_GesFine.DLL", MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Fills each cell from the S_MAIN row with the same index. If a row index is past the table's
    ''' row count, or the column matches no case, e.Value is left unset. While bGlobalInProgress is
    ''' set, nothing is supplied.
    ''' </summary>
    Private Sub DGV_S_Live_CellValueNeeded(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellValueEventArgs)
        Try
            If Not SecurityLiveVariable.bGlobalInProgress Then
                If oDataSetMain.Tables("S_MAIN") IsNot Nothing AndAlso e.RowIndex < oDataSetMain.Tables("S_MAIN").Rows.Count Then

                    Dim oDataRow As DataRow = oDataSetMain.Tables("S_MAIN").Rows(e.RowIndex)

                    Select Case e.ColumnIndex

                        Case DGV_S_Live_i.Index

                            Dim dc_LiveVar As Decimal
                            Dim dc_LiveVarDay As Decimal

                            If Not oDataRow("VALUE_LAST") Is DBNull.Value AndAlso Not oDataRow("VALUE_OPEN") Is DBNull.Value Then
                                dc_LiveVarDay = CDec(oDataRow("VALUE_LAST")) - CDec(oDataRow("VALUE_OPEN"))
                            ElseIf Not oDataRow("VALUE_VARIATION") Is DBNull.Value Then
                                dc_LiveVarDay = CDec(oDataRow("VALUE_VARIATION"))
                            Else
                                dc_LiveVarDay = 0
                            End If

                            If Not oDataRow("VALUE_LAST") Is DBNull.Value AndAlso Not oDataRow("VALUE_CLOSE") Is DBNull.Value Then
                                dc_LiveVar = CDec(oDataRow("VALUE_LAST")) - CDec(oDataRow("VALUE_CLOSE"))
                            End If

                            ' The trend icon combines two signs. dc_LiveVarDay is VALUE_LAST minus
                            ' VALUE_OPEN, falling back to VALUE_VARIATION, else 0. dc_LiveVar is
                            ' VALUE_LAST minus VALUE_CLOSE and stays 0 when either is null. For
                            ' example, last 10.50, open 10.20 and close 10.80 give +0.30 and
                            ' -0.30, which shows icon_increaseD.ico.
                            Select Case dc_LiveVarDay

                                Case Is > 0

                                    Select Case dc_LiveVar
                                        Case Is > 0
                                            e.Value = oIcon.ImageList_growth.Images("icon_increaseI.ico")
                                        Case Is < 0
                                            e.Value = oIcon.ImageList_growth.Images("icon_increaseD.ico")
                                        Case Else
                                            e.Value = oIcon.ImageList_growth.Images("icon_increase.ico")
                                    End Select

                                Case Is < 0

                                    Select Case dc_LiveVar
                                        Case Is > 0
                                            e.Value = oIcon.ImageList_growth.Images("icon_decreaseI.ico")
                                        Case Is < 0
                                            e.Value = oIcon.ImageList_growth.Images("icon_decreaseD.ico")
                                        Case Else
                                            e.Value = oIcon.ImageList_growth.Images("icon_decrease.ico")
                                    End Select

                                Case 0

                                    Select Case dc_LiveVar
                                        Case Is > 0
                                            e.Value = oIcon.ImageList_growth.Images("icon_egalI.ico")
                                        Case Is < 0
                                            e.Value = oIcon.ImageList_growth.Images("icon_egalD.ico")
                                        Case Else
                                            e.Value = oIcon.ImageList_growth.Images("icon_egal.ico")
                                    End Select

                            End Select

                        Case DGV_S_Live_InP.Index
                            ' SECU_ID is tested against the portfolio ID list loaded by Load_Main;
                            ' rows not in the list get a blank icon.
                            If oListInvest.Contains(CInt(oDataRow("SECU_ID"))) Then
                                e.Value = oIcon.ImageList_s.Images("icon_securitygroupportfolio.ico")
                            Else
                                e.Value = oIcon.ImageList_growthalert.Images("icon_blank.ico")
                            End If

                        Case DGV_S_Live_f_d.Index
                            e.Value = oDataRow("SECU_DESC").ToString

                        Case DGV_S_Live_sa.Index

                            Dim oSecurityLiveAlert As SecurityLiveAlert

                            ' ALERT holds an ArrayList of SecurityLiveAlert. Two or more entries
                            ' (Count - 1 > 0) show the multi-alert flag. A single entry picks its
                            ' icon from its signal and growth, for example a purchase signal with
                            ' an Up growth gives icon_flagbuyincrease.ico. A null ALERT gives a
                            ' blank icon.
                            If Not oDataRow("ALERT") Is DBNull.Value AndAlso CType(oDataRow("ALERT"), ArrayList).Count - 1 > 0 Then
                                e.Value = oIcon.ImageList_growthalert.Images("icon_flagmultialert.ico")
                            ElseIf Not oDataRow("ALERT") Is DBNull.Value Then
                                oSecurityLiveAlert = CType(CType(oDataRow("ALERT"), ArrayList).Item(0), SecurityLiveAlert)

                                Select Case oSecurityLiveAlert.oSASignal

                                    Case SASignal.SignalPurchase
                                        Select Case oSecurityLiveAlert.oPGrowth
                                            Case PGrowth.None
                                                e.Value = oIcon.ImageList_growthalert.Images("icon_flagbuyindeterminate.ico")
                                            Case PGrowth.Up
                                                e.Value = oIcon.ImageList_growthalert.Images("icon_flagbuyincrease.ico")
                                            Case PGrowth.Down
                                                e.Value = oIcon.ImageList_growthalert.Images("icon_flagbuydecrease.ico")
                                        End Select

                                    Case SASignal.SignalSelling
                                        Select Case oSecurityLiveAlert.oPGrowth
                                            Case PGrowth.None
                                                e.Value = oIcon.ImageList_growthalert.Images("icon_flagsaleindeterminate.ico")
                                            Case PGrowth.Up
                                                e.Value = oIcon.ImageList_growthalert.Images("icon_flagsaleincrease.ico")
                                            Case PGrowth.Down
                                                e.Value = oIcon.ImageList_growthalert.Images("icon_flagsaledecrease.ico")
                                        End Select
                                End Select

                            Else
                                e.Value = oIcon.ImageList_growthalert.Images("icon_blank.ico")
                            End If

                        Case DGV_S_Live_id_is.Index
                            e.Value = oDataRow("SECU_ISIN").ToString

                        Case DGV_S_Live_id_cn.Index
                            e.Value = oDataRow("SECU_CODE").ToString

                        Case DGV_S_Live_d.Index
                            ' A null last date shows an empty cell. When STOCK_IN_P is null, only
                            ' the date part is shown.
                            If Not oDataRow("VALUE_DATE_LAST") Is DBNull.Value Then
                                If Not oDataRow("STOCK_IN_P") Is DBNull.Value Then
                                    ' The time is appended only when STOCK_IN_P is set and the
                                    ' time is not midnight. For example, 09:30 and 14:00 show a
                                    ' time, but 00:00 shows only the date.
                                    If CDate(oDataRow("VALUE_DATE_LAST")).Minute <> 0 OrElse CDate(oDataRow("VALUE_DATE_LAST")).Hour <> 0 Then
                                        e.Value = CDate(oDataRow("VALUE_DATE_LAST")).ToShortDateString & SpaceEx(2) & CDate(oDataRow("VALUE_DATE_LAST")).ToShortTimeString
                                    Else
                                        e.Value = CDate(oDataRow("VALUE_DATE_LAST")).ToShortDateString
                                    End If
                                Else
                                    e.Value = CDate(oDataRow("VALUE_DATE_LAST")).ToShortDateString
                                End If
                            Else
                                e.Value = String.Empty
                            End If

                        Case DGV_S_Live_s.Index
                            ' STOCK_IN_P has three states: True shows the on icon, False shows the
                            ' off icon, and null shows a blank icon. The tooltip handler uses the
                            ' same three states.
                            If Not oDataRow("STOCK_IN_P") Is DBNull.Value Then
                                If CBool(oDataRow("STOCK_IN_P")) Then
                                    e.Value = oIcon.ImageList_item.Images("icon_activeon.ico")
                                Else
                                    e.Value = oIcon.ImageList_item.Images("icon_activeoff.ico")
                                End If
                            Else
                                e.Value = oIcon.ImageList_item.Images("icon_blank.ico")
                            End If

                        ' The last price is formatted with the row's own DICROUND and DICCURRENCY.
                        Case DGV_S_Live_f_e.Index
                            If oDataRow("VALUE_LAST") IsNot DBNull.Value Then
                                e.Value = FormatNumber_Transaction(CDec(oDataRow("VALUE_LAST")), oDataRow("DICROUND"), oDataRow("DICCURRENCY"), True, False)
                            Else
                                e.Value = String.Empty
                            End If

                        ' The change from the open is rounded to DICROUND decimals before
                        ' formatting, and it is the only price passed True as the last formatting
                        ' argument. For example, last 10.567, open 10.2 and DICROUND 2 give 0.367,
                        ' which rounds to 0.37.
                        Case DGV_S_Live_v.Index
                            If oDataRow("VALUE_LAST") IsNot DBNull.Value AndAlso oDataRow("VALUE_OPEN") IsNot DBNull.Value Then
                                Dim dcResult As Decimal = Math.Round(CDec(oDataRow("VALUE_LAST")) - CDec(oDataRow("VALUE_OPEN")), CInt(oDataRow("DICROUND")))

                                e.Value = FormatNumber_Transaction(dcResult, oDataRow("DICROUND"), oDataRow("DICCURRENCY"), True, True)
                            Else
                                e.Value = String.Empty
                            End If

                        ' VALUE_VARIATION is shown with two decimals and a percent sign; for
                        ' example, 1.234 shows as "1.23%".
                        Case DGV_S_Live_f_g.Index
                            If oDataRow("VALUE_VARIATION") IsNot DBNull.Value Then
                                e.Value = CDec(oDataRow("VALUE_VARIATION")).ToString("0.00") & "%"
                            Else
                                e.Value = String.Empty
                            End If

                        ' The f_p, f_b, f_h and f_l columns show VALUE_OPEN, VALUE_HIGH, VALUE_LOW
                        ' and VALUE_PREVIOUS. Each shows a value only when it is not null and
                        ' above 0, so 0 or a negative value gives a blank cell.
                        Case DGV_S_Live_f_p.Index
                            If oDataRow("VALUE_OPEN") IsNot DBNull.Value AndAlso CDec(oDataRow("VALUE_OPEN")) > 0 Then
                                e.Value = FormatNumber_Transaction(CDec(oDataRow("VALUE_OPEN")), oDataRow("DICROUND"), oDataRow("DICCURRENCY"), True, False)
                            Else
                                e.Value = String.Empty
                            End If

                        Case DGV_S_Live_f_b.Index
                            If oDataRow("VALUE_HIGH") IsNot DBNull.Value AndAlso CDec(oDataRow("VALUE_HIGH")) > 0 Then
                                e.Value = FormatNumber_Transaction(CDec(oDataRow("VALUE_HIGH")), oDataRow("DICROUND"), oDataRow("DICCURRENCY"), True, False)
                            Else
                                e.Value = String.Empty
                            End If

                        Case DGV_S_Live_f_h.Index
                            If oDataRow("VALUE_LOW") IsNot DBNull.Value AndAlso CDec(oDataRow("VALUE_LOW")) > 0 Then
                                e.Value = FormatNumber_Transaction(CDec(oDataRow("VALUE_LOW")), oDataRow("DICROUND"), oDataRow("DICCURRENCY"), True, False)
                            Else
                                e.Value = String.Empty
                            End If

                        Case DGV_S_Live_f_l.Index
                            If oDataRow("VALUE_PREVIOUS") IsNot DBNull.Value AndAlso CDec(oDataRow("VALUE_PREVIOUS")) > 0 Then
                                e.Value = FormatNumber_Transaction(CDec(oDataRow("VALUE_PREVIOUS")), oDataRow("DICROUND"), oDataRow("DICCURRENCY"), True, False)
                            Else
                                e.Value = String.Empty
                            End If

                        Case DGV_S_Live_f_v.Index
                            ' Volume ignores the row's rounding and currency: it passes 0 and 0
                            ' with both flags False.
                            If oDataRow("VALUE_VOLUME") IsNot DBNull.Value AndAlso CDec(oDataRow("VALUE_VOLUME")) > 0 Then
                                e.Value = FormatNumber_Transaction(CDec(oDataRow("VALUE_VOLUME")), 0, 0, False, False)
                            Else
                                e.Value = String.Empty
                            End If

                        Case DGV_S_Live_cls.Index
                            ' The label depends on the combo's selected index and on stColumnSub.
                            ' Both change together only when Load_Main and
                            ' S_Live_Classification_Changed have run.
                            e.Value = Get_ClassificationListSubClassLabel(oTreeView_Market, "INVEST", stColumnSub, CInt(oDataRow("SECU_ID")), TSCB_S_LiveClass.SelectedIndex)

                        ' The raw SECU_ID in id_s is what CellContentClick reads to open a
                        ' security's detail. The column-settings dialog treats it as its first
                        ' always-invisible column.
                        Case DGV_S_Live_id_s.Index
                            e.Value = CInt(oDataRow("SECU_ID"))

                    End Select

                End If
            End If
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "Livestock_List_GesFine.DLL", MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Only the v and f_g columns, which hold signed changes, are passed to
    ''' DGVFormatting_CellForecolor. Unlike the other handlers, this one has no error dialog.
    ''' </summary>
    Private Sub DGV_S_Live_CellFormatting(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellFormattingEventArgs)

        If Not SecurityLiveVariable.bGlobalInProgress Then

            If e.ColumnIndex = DGV_S_Live_v.Index OrElse e.ColumnIndex = DGV_S_Live_f_g.Index Then
                DGVFormatting_CellForecolor(e)
            End If

        End If

    End Sub

    ''' <summary>
    ''' Builds tooltips from S_MAIN, but only for real cells within the table's row range. The sa
    ''' tooltip has one line per alert: a prefix chosen by the signal (text 1 for purchase, 7 for
    ''' selling), then the threshold and "%", then a suffix chosen by the growth (text 2 for none, 3
    ''' for up, 6 for down).
    ''' </summary>
    Private Sub DGV_S_Live_CellToolTipTextNeeded(ByVal sender As Object, ByVal e As DataGridViewCellToolTipTextNeededEventArgs)
        Try
            If Not SecurityLiveVariable.bGlobalInProgress AndAlso e.RowIndex >= 0 AndAlso e.ColumnIndex >= 0 AndAlso oDataSetMain.Tables("S_MAIN") IsNot Nothing AndAlso e.RowIndex < oDataSetMain.Tables("S_MAIN").Rows.Count Then
                Select Case e.ColumnIndex

                    Case DGV_S_Live_sa.Index
                        Dim oDataRow As DataRow = oDataSetMain.Tables("S_MAIN").Rows(e.RowIndex)
                        Dim oListAlert As ArrayList
                        If Not oDataRow("ALERT") Is DBNull.Value Then
                            oListAlert = CType(oDataRow("ALERT"), ArrayList)

                            Dim stText As String = String.Empty

                            Dim i As Integer
                            For i = 0 To oListAlert.Count - 1

                                Dim oSecurityLiveAlert As SecurityLiveAlert
                                oSecurityLiveAlert = CType(oListAlert.Item(i), SecurityLiveAlert)

                                Select Case oSecurityLiveAlert.oSASignal

                                    Case SASignal.SignalPurchase
                                        Select Case oSecurityLiveAlert.oPGrowth
                                            Case PGrowth.None
                                                stText = stText & oRM.GetString("F_SecurityListAlertGridToolTipText_1") & SpaceEx(1) & FormatNumber_Transaction(oSecurityLiveAlert.dcThreshold, oDataRow("DICROUND"), oDataRow("DICCURRENCY"), True, False) & SpaceEx(1) & "%" & SpaceEx(1) & oRM.GetString("F_SecurityListAlertGridToolTipText_2")
                                            Case PGrowth.Up
                                                stText = stText & oRM.GetString("F_SecurityListAlertGridToolTipText_1") & SpaceEx(1) & FormatNumber_Transaction(oSecurityLiveAlert.dcThreshold, oDataRow("DICROUND"), oDataRow("DICCURRENCY"), True, False) & SpaceEx(1) & "%" & SpaceEx(1) & oRM.GetString("F_SecurityListAlertGridToolTipText_3")
                                            Case PGrowth.Down
                                                stText = stText & oRM.GetString("F_SecurityListAlertGridToolTipText_1") & SpaceEx(1) & FormatNumber_Transaction(oSecurityLiveAlert.dcThreshold, oDataRow("DICROUND"), oDataRow("DICCURRENCY"), True, False) & SpaceEx(1) & "%" & SpaceEx(1) & oRM.GetString("F_SecurityListAlertGridToolTipText_6")
                                        End Select

                                    Case SASignal.SignalSelling
                                        Select Case oSecurityLiveAlert.oPGrowth
                                            Case PGrowth.None
                                                stText = stText & oRM.GetString("F_SecurityListAlertGridToolTipText_7") & SpaceEx(1) & FormatNumber_Transaction(oSecurityLiveAlert.dcThreshold, oDataRow("DICROUND"), oDataRow("DICCURRENCY"), True, False) & SpaceEx(1) & "%" & SpaceEx(1) & oRM.GetString("F_SecurityListAlertGridToolTipText_2")
                                            Case PGrowth.Up
                                                stText = stText & oRM.GetString("F_SecurityListAlertGridToolTipText_7") & SpaceEx(1) & FormatNumber_Transaction(oSecurityLiveAlert.dcThreshold, oDataRow("DICROUND"), oDataRow("DICCURRENCY"), True, False) & SpaceEx(1) & "%" & SpaceEx(1) & oRM.GetString("F_SecurityListAlertGridToolTipText_3")
                                            Case PGrowth.Down
                                                stText = stText & oRM.GetString("F_SecurityListAlertGridToolTipText_7") & SpaceEx(1) & FormatNumber_Transaction(oSecurityLiveAlert.dcThreshold, oDataRow("DICROUND"), oDataRow("DICCURRENCY"), True, False) & SpaceEx(1) & "%" & SpaceEx(1) & oRM.GetString("F_SecurityListAlertGridToolTipText_6")
                                        End Select

                                End Select

                                ' Line breaks go only between alerts, so two alerts give exactly
                                ' two lines with no trailing break.
                                If i < oListAlert.Count - 1 Then stText = stText & Environment.NewLine
                            Next

                            e.ToolTipText = stText
                        End If

                    ' The tooltip texts follow the same three STOCK_IN_P states as the s column
                    ' icons.
                    Case DGV_S_Live_s.Index
                        Dim o_Dic_Stock As DataRow = oDataSetMain.Tables("S_MAIN").Rows(e.RowIndex)

                        If Not o_Dic_Stock("STOCK_IN_P") Is DBNull.Value Then

                            If CType(o_Dic_Stock("STOCK_IN_P"), Boolean) Then
                                e.ToolTipText = oRM.GetString("F_PF_Bought_Stock_gridview")
                            Else
                                e.ToolTipText = oRM.GetString("F_PF_Not_Bought_Stock_gridview")
                            End If

                        Else
                            e.ToolTipText = oRM.GetString("F_PF_Security_State_gridview")
                        End If

                End Select
            End If
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "Livestock_List_GesFine.DLL", MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    Private Sub Btn_S_Live_Calc_Click(ByVal sender As Object, ByVal e As EventArgs)
        Run_Calc()
    End Sub

    ''' <summary>
    ''' Packs this single grid's columns, the stored "SLiveStock_List" setting and the id_s index
    ''' into a ListColumns. It stores that under key 0 of a SortedList, which the main executable's
    ''' F_Col_ShowDialog receives along with this form's handle.
    ''' </summary>
    Private Sub DGV_S_Live_ColumnSetting(ByVal sender As Object, ByVal e As EventArgs)

        Try
            Dim oColumnsBdd As New SortedList
            Dim oListColumns As New ListColumns

            With oListColumns

                .stPluginName = "Livestock_List_GesFine.DLL"
                .stBoardName = oRM.GetString("go_S_Live")
                ReDim .oColumns(0)
                .oColumns(0) = DGV_S_Live.Columns
                .stKeyRegistry = "SLiveStock_List"
                .stColumnSetting = GetXml_KeyString(XmlDocReference, "SLiveStock_List", "Livestock_List_GesFine.DLL")
                .iColumnBeginIndexAlwaysInvisible = DGV_S_Live_id_s.Index

            End With

            oColumnsBdd.Add(0, oListColumns)

            Run_SubStaticFromPlugin(Path.Combine(My.Application.Info.DirectoryPath, GFExeName), GFForPluginClass, "F_Col_ShowDialog", New Object() {Me.Handle, oColumnsBdd, 0})

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "Livestock_List_GesFine.DLL", MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' After the user answers Yes, it writes ColumnDefault.SLive as the stored layout and applies
    ''' it to the columns. It then runs a sort-only Load_Main, which re-reads the glyph column and
    ''' repaints without recreating rows.
    ''' </summary>
    Private Sub DGV_S_Live_ColumnReset(ByVal sender As Object, ByVal e As EventArgs)

        Try
            If oMsg.ShowDialog(oRM.GetString("TextSettingReset"), oRM.GetString("go_S_Live"), MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes Then Exit Sub

            SetXml_KeyValue("SLiveStock_List", ColumnDefault.SLive, "Livestock_List_GesFine.DLL")

            DGV_Apply_DisplayColumn(DGV_S_Live.Columns, ColumnDefault.SLive, SecurityLiveVariable.bGlobalInProgress)

            SecurityLiveSetting.bOnlySortData = True
            Load_Main(RefreshType.All)

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "Livestock_List_GesFine.DLL", MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try

    End Sub


    ''' <summary>
    ''' Reads the stored layout string, updates the width entry for this column's index, and writes
    ''' the string back. Nothing is saved while bGlobalInProgress is set.
    ''' </summary>
    Private Sub DGV_S_Live_ColumnWidthChanged(ByVal sender As Object, ByVal e As DataGridViewColumnEventArgs)
        If Not SecurityLiveVariable.bGlobalInProgress Then
            Dim stXmlKeyColumnsSLive As String = GetXml_KeyString(XmlDocReference, "SLiveStock_List", "Livestock_List_GesFine.DLL")
            DGV_Set_DisplayColumnWidth(stXmlKeyColumnsSLive, e.Column.Index, e.Column.Width)
            SetXml_KeyValue("SLiveStock_List", stXmlKeyColumnsSLive, "Livestock_List_GesFine.DLL")
        End If
    End Sub

    ''' <summary>
    ''' After a column is moved, the display order of all columns is written into the stored layout
    ''' string.
    ''' </summary>
    Private Sub DGV_S_Live_ColumnDisplayIndexChanged(ByVal sender As Object, ByVal e As DataGridViewColumnEventArgs)
        If Not SecurityLiveVariable.bGlobalInProgress Then
            Dim stXmlKeyColumnsSSLive As String = GetXml_KeyString(XmlDocReference, "SLiveStock_List", "Livestock_List_GesFine.DLL")
            DGV_Set_DisplayColumnIndex(DGV_S_Live.Columns, stXmlKeyColumnsSSLive)
            SetXml_KeyValue("SLiveStock_List", stXmlKeyColumnsSSLive, "Livestock_List_GesFine.DLL")
        End If
    End Sub

    ''' <summary>
    ''' Only columns whose SortMode is Programmatic react to a click. The glyph is moved to the
    ''' clicked column and saved in the layout, then a sort-only Load_Main turns that glyph into a
    ''' DataTable sort.
    ''' </summary>
    Private Sub DGV_S_Live_ColumnHeaderMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs)
        Try
            If DGV_S_Live.Columns(e.ColumnIndex).SortMode = DataGridViewColumnSortMode.Programmatic Then

                DGV_Set_ColumnWithGlyph(DGV_S_Live, e.ColumnIndex)

                Dim stXmlKeyColumnsSLive As String = GetXml_KeyString(XmlDocReference, "SLiveStock_List", "Livestock_List_GesFine.DLL")
                DGV_Set_DisplayColumnSort(DGV_S_Live.Columns, stXmlKeyColumnsSLive, e.ColumnIndex, DGV_S_Live.Columns(e.ColumnIndex).HeaderCell.SortGlyphDirection)
                SetXml_KeyValue("SLiveStock_List", stXmlKeyColumnsSLive, "Livestock_List_GesFine.DLL")

                SecurityLiveSetting.bOnlySortData = True
                Load_Main(RefreshType.All)
            End If

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "Livestock_List_GesFine.DLL", MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    Private Sub DGV_S_Live_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs)
        DGV_S_Live.MultiSelect = False
        DGV_S_Live.MultiSelect = True
    End Sub


#Region "print"

    ''' <summary>
    ''' When a bookmark name is selected and the print-name item does not already start with it, the
    ''' item's text is replaced by that name. The profile list is then loaded for the currently
    ''' selected main plugin.
    ''' </summary>
    Private Sub Btn_Grid_Print_Dropdownopening(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            If stNameOfSelectedBookmark <> String.Empty AndAlso Not TSMI_PrintName.Text.StartsWith(stNameOfSelectedBookmark) Then TSMI_PrintName.Text = stNameOfSelectedBookmark

            Dim stPluginFilePathActive As String = Get_PluginMainSelected()
            PrintingProfiles_LoadItem(TSMI_Print, stPluginFilePathActive)
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "Livestock_List_GesFine.DLL", MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub


    ''' <summary>
    ''' Opens the main executable's F_Prt_ShowDialog with this form's handle, the active plugin's
    ''' path and display name, the grid columns and the checked printing profile.
    ''' </summary>
    Private Sub Btn_Grid_Print_PrintProfile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            Dim stPluginFilePathActive As String = Get_PluginMainSelected()

            Dim stPluginName As String

            stPluginName = Get_PluginNameDisplay(stPluginFilePathActive)

            Run_SubStaticFromPlugin(Path.Combine(My.Application.Info.DirectoryPath, GFExeName), GFForPluginClass, "F_Prt_ShowDialog", New Object() {Me.Handle, stPluginFilePathActive, stPluginName, DGV_S_Live.Columns, PrintingProfiles_GetItemChecked(TSMI_Print)})

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "Livestock_List_GesFine.DLL", MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    Private Sub Btn_Grid_Print_PageSetup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Try
            oPrintGrid.PageSetup()

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "Livestock_List_GesFine.DLL", MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' The print title is the active plugin's display name, unless TSMI_PrintName has text, in
    ''' which case its trimmed text is used. The v and f_g column indexes, each paired with False,
    ''' are passed to PrintPreview as its last argument.
    ''' </summary>
    Private Sub Btn_Grid_Print_Preview_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Try
            Dim stPluginFilePathActive As String = Get_PluginMainSelected()

            Dim stPluginName As String

            stPluginName = Get_PluginNameDisplay(stPluginFilePathActive)

            If TSMI_PrintName.Text <> String.Empty Then stPluginName = TSMI_PrintName.Text.Trim

            Dim tableToChangeAlign As New SortedList
            tableToChangeAlign.Add(DGV_S_Live_f_g.Index, False)
            tableToChangeAlign.Add(DGV_S_Live_v.Index, False)

            oPrintGrid.PrintPreview(stPluginName, New DataGridView() {DGV_S_Live}, DGVType.SingleGrid, PrintingProfiles_GetItemChecked(TSMI_Print), Nothing, tableToChangeAlign)
            tableToChangeAlign = Nothing

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "Livestock_List_GesFine.DLL", MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try

    End Sub

    ''' <summary>
    ''' Builds the same title and column list as the preview, but passes them to PrintRun.
    ''' </summary>
    Private Sub Btn_Grid_Print_Print_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            Dim stPluginFilePathActive As String = Get_PluginMainSelected()

            Dim stPluginName As String

            stPluginName = Get_PluginNameDisplay(stPluginFilePathActive)

            If TSMI_PrintName.Text <> String.Empty Then stPluginName = TSMI_PrintName.Text.Trim

            Dim tableToChangeAlign1 As New SortedList
            tableToChangeAlign1.Add(DGV_S_Live_f_g.Index, False)
            tableToChangeAlign1.Add(DGV_S_Live_v.Index, False)
            oPrintGrid.PrintRun(stPluginName, New DataGridView() {DGV_S_Live}, DGVType.SingleGrid, PrintingProfiles_GetItemChecked(TSMI_Print), Nothing, tableToChangeAlign1)
            tableToChangeAlign1 = Nothing

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "Livestock_List_GesFine.DLL", MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Clicks on the header row are ignored. On f_d it selects SecurityMain with
    ''' "UpdateDetailFromSecurityCode|&lt;list id&gt;|SECURITY_ID|&lt;id&gt;|"; for example, list 3
    ''' and security 125 give "UpdateDetailFromSecurityCode|3|SECURITY_ID|125|". On id_cn it opens
    ''' the BOOKMARK plugin only when the code differs, ignoring case, from the active security
    ''' code.
    ''' </summary>
    Private Sub DGV_S_Live_CellContentClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs)
        Try
            If Not e.RowIndex = -1 Then

                Select Case e.ColumnIndex
                    Case DGV_S_Live_f_d.Index

                        Dim tree As TreeView = CType(CType(Get_Plugin("Treeview_WatchMarket_GesFine.DLL", True), IPlugin).ReturnControlOfItems(), TreeView)

                        Select_PluginMain("SecurityMain", True, "UpdateDetailFromSecurityCode|" & CStr(Get_SecurityListCheck(tree, String.Empty).iIdList) & "|SECURITY_ID|" & CStr(CInt(DGV_S_Live.Rows(e.RowIndex).Cells(DGV_S_Live_id_s.Index).Value)) & "|")

                    Case DGV_S_Live_id_cn.Index

                        Dim stSecurityCode As String = DGV_S_Live.Rows(e.RowIndex).Cells(e.ColumnIndex).Value.ToString
                        Dim stPFActive As String = Run_FunctionStaticFromPlugin(Path.Combine(My.Application.Info.DirectoryPath, "BoutonsPlugins.dll"), "BoutonsPlugins.BoutonsPluginsFunction", "Get_SecurityCodeActive", Nothing).ToString()

                        If String.Compare(stSecurityCode, stPFActive, True) <> 0 Then
                            Select_PluginMain("BOOKMARK", True, "Showrecord_Plugin|" & stSecurityCode & "|PF_ACTIVE|" & stPFActive)
                        End If

                End Select
            End If
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "Livestock_List_GesFine.DLL", MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Makes a cell look like a link (hand cursor, underline, ColorLink) only where a click would
    ''' act. Every f_d cell qualifies, but an id_cn cell qualifies only when its code differs from
    ''' the active security code, using the same comparison as CellContentClick.
    ''' </summary>
    Private Sub DGV_S_Live_CellMouseEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs)
        Try
            If Not e.RowIndex = -1 Then
                If e.ColumnIndex = DGV_S_Live_f_d.Index OrElse e.ColumnIndex = DGV_S_Live_id_cn.Index Then
                    Select Case e.ColumnIndex

                        Case DGV_S_Live_f_d.Index
                            DGV_S_Live.Cursor = Cursors.Hand

                        Case DGV_S_Live_id_cn.Index
                            Dim stSecurityCode As String = DGV_S_Live.Rows(e.RowIndex).Cells(e.ColumnIndex).Value.ToString
                            Dim stPFActive As String = Run_FunctionStaticFromPlugin(Path.Combine(My.Application.Info.DirectoryPath, "BoutonsPlugins.dll"), "BoutonsPlugins.BoutonsPluginsFunction", "Get_SecurityCodeActive", Nothing).ToString()

                            If String.Compare(stSecurityCode, stPFActive, True) <> 0 Then
                                DGV_S_Live.Cursor = Cursors.Hand
                            Else
                                DGV_S_Live.Cursor = Cursors.Default
                            End If

                    End Select

                    ' The style changes only when the cursor was just set to Hand, so an id_cn
                    ' cell holding the active code keeps its normal look.
                    If DGV_S_Live.Cursor = Cursors.Hand Then
                        DGV_S_Live.Rows(e.RowIndex).Cells(e.ColumnIndex).Style.Font = New Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Underline))
                        DGV_S_Live.Rows(e.RowIndex).Cells(e.ColumnIndex).Style.ForeColor = ColorLink
                    End If
                End If

            End If
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "Livestock_List_GesFine.DLL", MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Undoes CellMouseEnter for the two link columns: regular font, the default color from
    ''' Presentation_F_SLive, and the default cursor. It does this whether or not the cell was
    ''' styled as a link.
    ''' </summary>
    Private Sub DGV_S_Live_CellMouseLeave(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs)

        Try
            If Not e.RowIndex = -1 Then
                If e.ColumnIndex = DGV_S_Live_f_d.Index OrElse e.ColumnIndex = DGV_S_Live_id_cn.Index Then

                    DGV_S_Live.Rows(e.RowIndex).Cells(e.ColumnIndex).Style.Font = New Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Regular))

                    Select Case e.ColumnIndex
                        Case DGV_S_Live_f_d.Index
                            DGV_S_Live.Rows(e.RowIndex).Cells(e.ColumnIndex).Style.ForeColor = ColorText
                        Case DGV_S_Live_id_cn.Index
                            DGV_S_Live.Rows(e.RowIndex).Cells(e.ColumnIndex).Style.ForeColor = ColorTextValueDark
                    End Select

                    DGV_S_Live.Cursor = Cursors.Default

                End If
            End If

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "Livestock_List_GesFine.DLL", MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

End Class
