' Loads a security's price history into the shared main dataset, scales older prices for stock
' splits, merges the day's live quote, and then fills an F_SGraph form's table viewer, graph panes
' and live-quote tooltip. SecurityFollowedLoadBuild is the entry point. It either re-checks the
' graph's security in the tree and hands off to SecurityFollowedLoad, or does the load itself and
' then calls TableViewerFill, GraphFill and LiveToolTipUpdate in that order. The bGoBackInProgress
' field stops re-entry while a tree check change triggers another load. Every helper reads the
' same named table from BddMod.oDataSetMain, so they only make sense once that table is filled.
' Each method shows exceptions in a dialog and does not rethrow them.
Imports System.ComponentModel

Imports GesFineClass.UIxOutlook

Imports GesFineBdd
Imports GesFineBdd.BddMod
Imports GesFineMsg
Imports GesFineClass
Imports GesFineIcon
Imports PluginUIInterface

Imports ZedGraph
Imports ToolGraph
Imports System.Windows.Forms.ComponentModel.Com2Interop


Partial Public Class F_SGraph
    Inherits System.Windows.Forms.Form

#Region "LAYOUT : COMMON"

    Private Sub SecurityFollowedLoadBuild(ByVal oForm As F_SGraph, ByVal tvList As Windows.Forms.TreeView, ByVal stTable As String, ByVal stGraphParam1 As String, ByVal stGraphParam2 As String, ByVal stGraphParam3 As String, ByVal stGraphParam4 As String, ByVal oRefreshType As BddMod.RefreshType, ByVal bShowPointValues As Boolean, ByVal bControlOption As Boolean, ByVal bPriceOption1 As Boolean, ByVal bPriceOption2 As Boolean)
        Try
            ' Set while this method checks a tree node itself. Checking a node can lead back here,
            ' and this exit stops that nested call from starting a second load.
            If bGoBackInProgress = True Then
                Exit Sub
            End If

            ' A False result means the graph should not be rebuilt here. The main form instead
            ' makes the tree match the security already shown in the graph. A secondary form does
            ' nothing in that case.
            If oToolGraph.Ctrl_IfLoadEvenIfExistGraphObject(oForm.graphique) = False Then

                If oForm.bMainForm = True Then
                    Dim oGraphTag As BddMod.GraphTag = CType(oForm.graphique.Tag, BddMod.GraphTag)
                    ' The tree is only changed when the uniquely checked security in the current
                    ' list differs from the iID stored in the graph's tag.
                    If BddMod.Get_SecurityCheckUnique(tvList, BddMod.Get_SecurityListCheck(tvList, Nothing).iIdList).iIdSecurity <> oGraphTag.iID Then
                        ' The graph's security is looked for first under the current list's node
                        ' and then under the node keyed "-3". If it is under neither, nothing
                        ' happens.
                        If tvList.Nodes(BddMod.Get_SecurityListCheck(tvList, Nothing).iIdList.ToString).Nodes(oGraphTag.iID.ToString) IsNot Nothing Then
                            bGoBackInProgress = True
                            tvList.Nodes(BddMod.Get_SecurityListCheck(tvList, Nothing).iIdList.ToString).Nodes(oGraphTag.iID.ToString).Checked = True
                            Dim blIsOnlyFillTvTab As Boolean = True
                            ' The second argument is True for every refresh type except
                            ' LOAD_GRAPH_NULL_WITHOUT_LIVE_DATA, which passes False.
                            If oRefreshType = BddMod.RefreshType.LOAD_GRAPH_NULL_WITHOUT_LIVE_DATA Then blIsOnlyFillTvTab = False
                            SecurityFollowedLoad(oRefreshType, blIsOnlyFillTvTab)
                            bGoBackInProgress = False
                        ElseIf tvList.Nodes((-3).ToString).Nodes(oGraphTag.iID.ToString) IsNot Nothing Then
                            bGoBackInProgress = True
                            tvList.Nodes((-3).ToString).Nodes(oGraphTag.iID.ToString).Checked = True
                            Dim blIsOnlyFillTvTab As Boolean = True
                            If oRefreshType = BddMod.RefreshType.LOAD_GRAPH_NULL_WITHOUT_LIVE_DATA Then blIsOnlyFillTvTab = False
                            SecurityFollowedLoad(oRefreshType, blIsOnlyFillTvTab)
                            bGoBackInProgress = False
                        End If
                    End If
                End If
            Else

                Dim security As BddMod.SecurityStock = oForm.strSecurity
                Dim stTitle2 As String = String.Empty
                ' The currency suffix is added only for a real security (id above zero) that is
                ' not a fund. Funds and ids of zero or below get the bare name.
                If security.iIdSecurity > 0 AndAlso security.oKind <> BddMod.SKind.Fund Then
                    stTitle2 = BddMod.SpaceEx(2) & MsgGF_Get(186) & security.stCurrency & MsgGF_Get(187)
                End If
                ' The main form shows the title in Label1, and a secondary form shows it in its
                ' window caption. LiveToolTipUpdate later relies on this same split.
                If oForm.bMainForm = True Then
                    oForm.Label1.Text = security.stName & stTitle2
                Else
                    oForm.Text = security.stName & stTitle2
                End If

                'if NULL or if User push the refresh button => data always refresh
                If Not (oRefreshType = BddMod.RefreshType.LOAD_GRAPH_NULL_WITHOUT_LIVE_DATA AndAlso BddMod.oDataSetMain.Tables(stTable) IsNot Nothing) Then
                    'Load data
                    Dim oGraphTag As BddMod.GraphTag = New BddMod.GraphTag
                    ' A fresh tag replaces the old one. It records the loaded window, from
                    ' UpdateDateRange up to TxtDate2's date, so later code can tell which range is
                    ' in memory.
                    oGraphTag.oGraphType = BddMod.GraphType.HISTO
                    oGraphTag.dMin = UpdateDateRange(oForm)
                    oGraphTag.dMax = oForm.TxtDate2.Value.Date
                    oForm.graphique.Tag = oGraphTag
                    Dim stDateMin As String = BddMod.FormatDate_DateToBdd(oGraphTag.dMin)
                    Dim stDateMax As String = BddMod.FormatDate_DateToBdd(oGraphTag.dMax)
                    ' The rows are read newest first. The split walk below depends on this
                    ' descending order.
                    Dim stRequest As String = "SELECT * " & _
                                              "FROM SECURITY_HISTORIC " & _
                                              "WHERE idsecurity=" & security.iIdSecurity & " AND dDate >= '" & stDateMin & "' AND dDate <= '" & stDateMax & "' " & _
                                              "ORDER BY dDate DESC"
                    BddMod.LoadTableBddInTableDts(stTable, stRequest, BddMod.oConnection, BddMod.oDataSetMain)
                    Dim colIsSplited As New DataColumn
                    With colIsSplited
                        ' The flag defaults to False, so every row read from the database starts
                        ' unmarked. Only rows added from the live quote below are set to True.
                        .ColumnName = "isSplited" : .ReadOnly = False : .DataType = GetType(System.Boolean) : .AllowDBNull = False : .DefaultValue = False
                    End With
                    ' The loader refills a table already loaded in place, so the column stays from the first load.
                    If Not BddMod.oDataSetMain.Tables(stTable).Columns.Contains(colIsSplited.ColumnName) Then BddMod.oDataSetMain.Tables(stTable).Columns.Add(colIsSplited)
                    ' Keying the table on dDate is what lets the live merge find the row for a
                    ' given day with Rows.Find.
                    BddMod.oDataSetMain.Tables(stTable).PrimaryKey = New DataColumn() {BddMod.oDataSetMain.Tables(stTable).Columns("dDate")}

                    'Manage new split. In order to not reload all historical (not good for load perf) I do it manually here
                    If BddMod.oDataSetMain.Tables("SELECT_SPLIT_FOR_GRAPH") Is Nothing Then BddMod.LoadTableBddInTableDts("SELECT_SPLIT_FOR_GRAPH", String.Empty)
                    Dim dtAllSplit As DataTable = BddMod.oDataSetMain.Tables("SELECT_SPLIT_FOR_GRAPH")
                    ' The split table is read once and then cached, and only splits inside the loaded
                    ' date window are applied, matching the rows just read.
                    Dim stSqlFilter As String = "idsecurity=" & security.iIdSecurity & " AND dDate >= '" & stDateMin & "' AND dDate <= '" & stDateMax & "'"
                    ' The splits are sorted newest first as well, so they can be walked in step
                    ' with the historic rows.
                    Dim drSplit() As DataRow = dtAllSplit.Select(stSqlFilter, "ddate DESC")
                    If drSplit.Length > 0 Then
                        Dim iIndexSplit As Integer = 0
                        ' The factor starts at 1. Rows dated on or after the newest split keep
                        ' their stored prices.
                        Dim dCoef As Double = 1
                        Dim i As Integer
                        ' The table is sorted newest first, so walking the indexes upward visits
                        ' rows newest first, in step with drSplit, which is sorted descending. Each
                        ' split is consumed at most once, when the first row dated before it is
                        ' reached. Its factor then stays in dCoef for that row and every older row
                        ' visited after it.
                        For i = 0 To BddMod.oDataSetMain.Tables(stTable).Rows.Count - 1
                            Dim drRowHisto As DataRow = BddMod.oDataSetMain.Tables(stTable).Rows(i)
                            If iIndexSplit < drSplit.Length Then
                                ' Example: one split dated June 10 with dquotient 2 and
                                ' bisrevsplit False. The rows for June 12, 11 and 10 keep a factor
                                ' of 1. June 9 is the first row dated before the split, so the
                                ' factor becomes 2 and June 9 and every older row have their
                                ' prices doubled. A reverse split would halve them instead.
                                If CType(drRowHisto("dDate"), Date) < CType(drSplit(iIndexSplit)("dDate"), Date) Then
                                    If CType(drSplit(iIndexSplit)("bisrevsplit"), Boolean) = True Then
                                        ' Several splits multiply together. For example, a factor
                                        ' of 2 followed by a reverse split of 4 leaves 2/4 = 0.5
                                        ' on the rows dated before both of them.
                                        dCoef = dCoef / CType(drSplit(iIndexSplit)("dquotient"), Double)
                                    Else
                                        dCoef = dCoef * CType(drSplit(iIndexSplit)("dquotient"), Double)
                                    End If
                                    iIndexSplit += 1
                                End If
                            End If
                            ' Each adjusted price is rounded to the security's iDecimalMaxPrice
                            ' places. DBNull prices are left empty rather than turned into zero.
                            If drRowHisto("fMinPriceD") IsNot DBNull.Value Then drRowHisto("fMinPriceD") = Math.Round(CType(drRowHisto("fMinPriceD"), Double) * dCoef, oForm.strSecurity.iDecimalMaxPrice)
                            If drRowHisto("fMaxPriceD") IsNot DBNull.Value Then drRowHisto("fMaxPriceD") = Math.Round(CType(drRowHisto("fMaxPriceD"), Double) * dCoef, oForm.strSecurity.iDecimalMaxPrice)
                            If drRowHisto("fOpen") IsNot DBNull.Value Then drRowHisto("fOpen") = Math.Round(CType(drRowHisto("fOpen"), Double) * dCoef, oForm.strSecurity.iDecimalMaxPrice)
                            If drRowHisto("fClose") IsNot DBNull.Value Then drRowHisto("fClose") = Math.Round(CType(drRowHisto("fClose"), Double) * dCoef, oForm.strSecurity.iDecimalMaxPrice)
                        Next
                    End If

                End If

                ' Live data is merged only when the tool strip's second item (index 1) is
                ' selected, the live table has been loaded, and the security id is above zero.
                If oForm.ToolStripGestionImagesGraphiques.SelectedIndex = 1 AndAlso BddMod.oDataSetLive.Tables("SELECT_SECURITY_LIVE") IsNot Nothing AndAlso security.iIdSecurity > 0 Then
                    Dim drLiveSecurity As DataRow = BddMod.oDataSetLive.Tables("SELECT_SECURITY_LIVE").Rows.Find(security.iIdSecurity)
                    If drLiveSecurity IsNot Nothing AndAlso drLiveSecurity("dDate") IsNot DBNull.Value Then
                        Dim dDateLiveDate As Date = CType(drLiveSecurity("dDate"), Date).Date
                        ' The live quote's calendar date must fall between TxtDate1 and TxtDate2.
                        ' A quote outside the displayed range is ignored.
                        If dDateLiveDate <= oForm.TxtDate2.Value.Date Then
                            If dDateLiveDate >= oForm.TxtDate1.Value.Date AndAlso drLiveSecurity("fCurrentValue") IsNot DBNull.Value Then
                                'data always refresh
                                Dim drRowHisto As DataRow = BddMod.oDataSetMain.Tables(stTable).Rows.Find(dDateLiveDate)
                                If drRowHisto Is Nothing Then
                                    ' The values are passed by position, so they follow the column
                                    ' order of the SELECT * result. The final True goes into
                                    ' isSplited, which was appended as the last column. This marks
                                    ' the row as one that came from the live quote.
                                    BddMod.oDataSetMain.Tables(stTable).Rows.Add(security.iIdSecurity, dDateLiveDate, drLiveSecurity("fCurrentValue"), drLiveSecurity("fMaxPriceD"), drLiveSecurity("fOpen"), drLiveSecurity("fClose"), drLiveSecurity("fMinPriceD"), True)
                                Else
                                    ' Only rows marked as coming from the live quote are
                                    ' overwritten. A historic row for the same day keeps its
                                    ' database values.
                                    If CType(drRowHisto("isSplited"), Boolean) = True Then
                                        drRowHisto("fMinPriceD") = drLiveSecurity("fCurrentValue")
                                        drRowHisto("fMaxPriceD") = drLiveSecurity("fMaxPriceD")
                                        drRowHisto("fOpen") = drLiveSecurity("fOpen")
                                        drRowHisto("fClose") = drLiveSecurity("fClose")
                                        drRowHisto("fCurrentValue") = drLiveSecurity("fMinPriceD")
                                        ' Accepting the changes leaves the table with no pending
                                        ' edits, so these live values are never treated as changes
                                        ' to write back.
                                        drRowHisto.AcceptChanges()
                                    End If
                                End If
                            End If
                        End If
                    End If
                    oDataSetMain.Tables(stTable).AcceptChanges()
                End If

                'fill treeview table
                TableViewerFill(oForm.dgv_Donnees, stTable, oForm.TxtDate1.Value, oForm.TxtDate2.Value)

                'fill graph
                oForm.graphique.MasterPane.PaneList.Clear()
                ' Passing PANE_EMPTY asks GraphFill to draw every pane group. The pane list was
                ' just cleared, so GraphFill starts from no panes.
                GraphFill(oForm, security, stTable, stGraphParam1, stGraphParam2, stGraphParam3, stGraphParam4, BddMod.PGraphPrice.PANE_EMPTY, bShowPointValues, bControlOption, bPriceOption1, bPriceOption2)

                'make external dataset
                LiveToolTipUpdate(oForm, security.iIdSecurity)
            End If

        Catch ex As Exception
            ' The flag is reset here so that a failure partway through a tree re-check does not
            ' block every later load.
            bGoBackInProgress = False
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, MsgGF_Get(1134), MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Copies one date range of the main table into a companion table named with
    ''' TABLE_SUFFIX_TABLEVIEWER. The grid shows that copy, sorted oldest first, instead of the
    ''' descending main table.
    ''' </summary>
    Private Sub TableViewerFill(ByVal dgvView As DataGridView, ByVal stTable As String, ByVal dDateMin As Date, ByVal dDateMax As Date)
        Try
            Dim drRows() As DataRow
            ' On first use the companion table is created as a clone of the main table's columns.
            ' On later calls its old rows are cleared, so the same table object is reused.
            If BddMod.oDataSetMain.Tables(stTable & BddMod.TABLE_SUFFIX_TABLEVIEWER) Is Nothing Then
                Dim dtDatas As DataTable = BddMod.oDataSetMain.Tables(stTable).Clone()
                dtDatas.TableName = stTable & BddMod.TABLE_SUFFIX_TABLEVIEWER
                BddMod.oDataSetMain.Tables.Add(dtDatas)
            Else
                BddMod.oDataSetMain.Tables(stTable & BddMod.TABLE_SUFFIX_TABLEVIEWER).Clear()
            End If
            ' The two bounds are cut to whole dates and both are inclusive. Unlike the main table,
            ' the rows are copied oldest first.
            drRows = BddMod.oDataSetMain.Tables(stTable).Select("ddate>='" & BddMod.FormatDate_DateToBdd(dDateMin.Date) & "' AND dDate <= '" & BddMod.FormatDate_DateToBdd(dDateMax.Date) & "'", "ddate ASC")
            Dim drRow As DataRow
            For Each drRow In drRows
                BddMod.oDataSetMain.Tables(stTable & BddMod.TABLE_SUFFIX_TABLEVIEWER).ImportRow(drRow)
            Next
            BddMod.oDataSetMain.Tables(stTable & BddMod.TABLE_SUFFIX_TABLEVIEWER).AcceptChanges()
            ' The row count is set to zero first so the grid drops its old rows before the new
            ' count is applied.
            dgvView.RowCount = 0
            dgvView.RowCount = BddMod.oDataSetMain.Tables(stTable & BddMod.TABLE_SUFFIX_TABLEVIEWER).Rows.Count
            ' Deselects the first visible cell, so no cell is highlighted after a refill.
            If dgvView.FirstDisplayedCell IsNot Nothing Then dgvView.FirstDisplayedCell.Selected = False
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, MsgGF_Get(1134), MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Builds the panes selected by oPaneType from the named table, then sets zoom and scale. With
    ''' fewer than two rows it shows one blank price pane instead.
    ''' </summary>
    Private Sub GraphFill(ByVal oForm As F_SGraph, ByVal oSecurity As BddMod.SecurityStock, ByVal stTable As String, ByVal stGraphParam1 As String, ByVal stGraphParam2 As String, ByVal stGraphParam3 As String, ByVal stGraphParam4 As String, ByVal oPaneType As BddMod.PGraphPrice, ByVal bShowPointValues As Boolean, ByVal bControlOption As Boolean, ByVal bPriceOption1 As Boolean, ByVal bPriceOption2 As Boolean)
        Try
            ' A single row is treated like an empty table, and the blank pane below is shown for
            ' it.
            If BddMod.oDataSetMain.Tables(stTable) IsNot Nothing AndAlso BddMod.oDataSetMain.Tables(stTable).Rows.Count > 1 Then
                'zoom and recalculate all scale for all pane
                For Each oGraphPane As ZedGraph.GraphPane In oForm.graphique.MasterPane.PaneList
                    ' In the call from SecurityFollowedLoadBuild the pane list has just been
                    ' cleared, so this loop only does work when panes already exist.
                    oForm.graphique.ZoomOutAll(oGraphPane)
                Next

                'Fill graph
                If oPaneType = BddMod.PGraphPrice.PANE_PRICE OrElse oPaneType = BddMod.PGraphPrice.PANE_DIVIDEND OrElse oPaneType = BddMod.PGraphPrice.PANE_SPLIT OrElse oPaneType = BddMod.PGraphPrice.PANE_EMPTY Then RefreshGraph(oForm, oSecurity, stTable, stGraphParam1, stGraphParam2, stGraphParam3, stGraphParam4, bPriceOption1, bPriceOption2)
                ' Each extra pane gets its drawing style from its own combo box: CmbCouleur4 for
                ' index, CmbCouleur5 for MMCAP and CmbCouleur6 for volume.
                If oPaneType = BddMod.PGraphPrice.PANE_INDEX OrElse oPaneType = BddMod.PGraphPrice.PANE_EMPTY Then SecAff_Graph(oForm, stTable, BddMod.PGraphPrice.PANE_INDEX, CType(oForm.CmbCouleur4.SelectedValue, BddMod.PGraphOther))
                If oPaneType = BddMod.PGraphPrice.PANE_MMCAP OrElse oPaneType = BddMod.PGraphPrice.PANE_EMPTY Then SecAff_Graph(oForm, stTable, BddMod.PGraphPrice.PANE_MMCAP, CType(oForm.CmbCouleur5.SelectedValue, BddMod.PGraphOther))
                If oPaneType = BddMod.PGraphPrice.PANE_VOLUME OrElse oPaneType = BddMod.PGraphPrice.PANE_EMPTY Then SecAff_Graph(oForm, stTable, BddMod.PGraphPrice.PANE_VOLUME, CType(oForm.CmbCouleur6.SelectedValue, BddMod.PGraphOther))

                oForm.graphique.IsShowPointValues = bShowPointValues
                ' Synchronizing the X axes keeps the stacked price, index, MMCAP and volume panes
                ' on the same dates when the user zooms or pans.
                oForm.graphique.IsSynchronizeXAxes = True
            Else
                oForm.graphique.MasterPane.PaneList.Clear()
                Dim oPaneUniqueEmpty As ZedGraph.GraphPane = New ZedGraph.GraphPane
                ' The blank pane is tagged as a price pane. Its new graph tag carries no date
                ' range.
                oPaneUniqueEmpty.Tag = BddMod.PGraphPrice.PANE_PRICE
                oForm.graphique.MasterPane.PaneList.Add(oPaneUniqueEmpty)
                Dim oGraphTag As BddMod.GraphTag = New BddMod.GraphTag
                oGraphTag.oGraphType = BddMod.GraphType.HISTO
                oForm.graphique.Tag = oGraphTag
                BddMod.Graph_PurgeGraph(oPaneUniqueEmpty)
            End If
            ' Zoom handling and scale settings are applied in both branches, including when the
            ' graph is blank.
            oToolGraph.Graph_ZoomEvent(oForm.graphique, False)

            Graph_SetScale(oForm.graphique, oForm.CmbCouleur1, oForm.CmbCouleur4, oForm.CmbCouleur5, oForm.CmbCouleur6, oForm.TxtVariable7, oForm.TxtVariable10, oForm.TxtUserMax1, bControlOption)
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, MsgGF_Get(1134), MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Shows the live quote in the main form's Label1 tooltip, or appends it to a secondary form's
    ''' caption. It clears both when the tool strip is not on its second item.
    ''' </summary>
    Private Sub LiveToolTipUpdate(ByVal oForm As F_SGraph, ByVal iIdSecurity As Integer)
        Try
            If oForm.ToolStripGestionImagesGraphiques.SelectedIndex = 1 Then
                If BddMod.oDataSetLive.Tables("SELECT_SECURITY_LIVE") IsNot Nothing AndAlso iIdSecurity > 0 Then
                    Dim drLiveSecurity As DataRow = BddMod.oDataSetLive.Tables("SELECT_SECURITY_LIVE").Rows.Find(iIdSecurity)
                    If drLiveSecurity IsNot Nothing AndAlso drLiveSecurity("fCurrentValue") IsNot DBNull.Value Then
                        Dim stToolTip As String
                        ' The quote's text is built from the live row's current value, formatted
                        ' with that row's decimal count and extended market type.
                        stToolTip = CType(BddMod.FormatNumber_Transaction(CType(drLiveSecurity("fCurrentValue"), Decimal), CType(drLiveSecurity("iDecimalMaxPrice"), Integer), CType(drLiveSecurity("stExtendedMarketType"), Integer), True), String)
                        If drLiveSecurity("stIdcode") IsNot DBNull.Value Then
                            ' stIdcode is read as a three-way flag. True gives the delayed label,
                            ' False gives the real-time label, and DBNull gives no label at all.
                            If CType(drLiveSecurity("stIdcode"), Boolean) = True Then
                                stToolTip = stToolTip & BddMod.SpaceEx(1) & BddMod.oRM.GetString("COMMON_LAYER_DELAY_SHORT") & BddMod.SpaceEx(1) & MsgGF_Get(470) & BddMod.SpaceEx(1)
                                ' A time other than 00:00 means the live date has an intraday
                                ' stamp, so both the date and the time are shown. For example,
                                ' 17:35 gives the date and the time, while 00:00 falls back to
                                ' dDateLastValue's date. Seconds are not checked.
                                If CType(drLiveSecurity("dDate"), Date).Minute <> 0 OrElse CType(drLiveSecurity("dDate"), Date).Hour <> 0 Then
                                    stToolTip = stToolTip & CType(drLiveSecurity("dDate"), Date).ToShortDateString & BddMod.SpaceEx(1) & CType(drLiveSecurity("dDate"), Date).ToShortTimeString
                                Else
                                    stToolTip = stToolTip & CType(drLiveSecurity("dDateLastValue"), Date).ToShortDateString
                                End If
                            Else
                                stToolTip = stToolTip & BddMod.SpaceEx(1) & BddMod.oRM.GetString("COMMON_LAYER_REALTIME_SHORT") & BddMod.SpaceEx(1) & MsgGF_Get(470) & BddMod.SpaceEx(1) & CType(drLiveSecurity("dDateLastValue"), Date).ToShortDateString
                            End If
                        Else
                            stToolTip = stToolTip & BddMod.SpaceEx(1) & MsgGF_Get(470) & BddMod.SpaceEx(1) & CType(drLiveSecurity("dDateLastValue"), Date).ToShortDateString
                        End If
                        If oForm.bMainForm = True Then
                            oToolTipControls.SetToolTip(oForm.Label1, stToolTip)
                        Else
                            ' Only the caption text before the first "|" is kept, and trailing
                            ' whitespace is trimmed from it. Anything after that character is
                            ' replaced on each call.
                            Dim otString As String() = oForm.Text.Split(CType("|", Char))
                            oForm.Text = otString(0).TrimEnd(New [Char]() {}) & BddMod.SpaceEx(3) & MsgGF_Get(1244) & BddMod.SpaceEx(3) & stToolTip
                        End If
                    End If
                End If
            Else
                If oForm.bMainForm = True Then
                    oToolTipControls.SetToolTip(oForm.Label1, String.Empty)
                Else
                    Dim otString As String() = oForm.Text.Split(CType("|", Char))
                    ' This reverts the caption to its text before the first "|", removing the
                    ' appended quote when live mode is off.
                    oForm.Text = otString(0).TrimEnd(New [Char]() {})
                End If
            End If
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, MsgGF_Get(1134), MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

#End Region

End Class
