' Handles the chart and refresh events of the security-gain form. The handlers copy plotted curves
' to the clipboard, toggle two settings in the XML reference document (turning one on turns the
' other off), pass mouse, zoom and resize events to oToolGraph, and rebuild the gain grid and its
' totals. Run_Refresh carries the data path: it reads checked securities and classifications from
' two plugin tree views, loads price and time-series tables into the shared oDataSetMain, drops
' those tables, refreshes the grid through RefreshGainPRTGV and then sums the grid's root nodes
' into a status line. The clipboard export and Run_Refresh both create named tables in the shared
' dataset and remove them again on their normal path. The mouse, zoom and invalidate handlers have
' no Try block; the others show exceptions in a dialog with the stack trace.
Imports System.IO
Imports Microsoft.VisualBasic.FileIO
Imports GesFineClass.GFC
Imports GesFineBdd.BddMod
Imports System.Data.OleDb
Imports System.Drawing
Imports System.Runtime.InteropServices
Imports System.Text
Imports ZedGraph
Imports System.Xml.XPath

Partial Public Class F_SG
    Inherits System.Windows.Forms.Form

#Region "Event"

    ''' <summary>
    ''' Builds delimited text from every labeled curve in the first pane, with one line per distinct
    ''' X value and one column per curve, and puts it on the clipboard. For example, curve A with
    ''' points at X=45000 and 45001 and curve B with a point only at 45001 give two data lines. The
    ''' 45000 line holds A's value and an empty B cell.
    ''' </summary>
    Private Sub CopyDataToClipboard_Click(ByVal sender As Object, ByVal e As System.EventArgs)

        Try

            ' Drops any leftover copy of the temporary table, such as one left when an earlier run
            ' threw before its final Remove, so that the Add below does not fail on a duplicate
            ' name.
            If GesFineBdd.BddMod.oDataSetMain.Tables(g.ap(-508469412)) Is Nothing = False Then

                GesFineBdd.BddMod.oDataSetMain.Tables.Remove(g.ap(-508469412))

            End If

            GesFineBdd.BddMod.oDataSetMain.Tables.Add(g.ap(-508469412))

            GesFineBdd.BddMod.oDataSetMain.Tables(g.ap(-508469412)).Columns.Add(g.ap(-508475873), GetType(Long))

            ' The primary key on the Long X column lets Rows.Find merge points from different
            ' curves that share an X value into one row.
            GesFineBdd.BddMod.oDataSetMain.Tables(g.ap(-508469412)).PrimaryKey = {GesFineBdd.BddMod.oDataSetMain.Tables(g.ap(-508469412)).Columns(g.ap(-508475873))}

            Dim sb As StringBuilder = New StringBuilder()

            Dim iNbLine As Integer = 0

            Dim stColumn As String = String.Empty

            Dim i As Integer = 0

            'Get Max Range of the columns in all the Curve

            For k = 0 To Chart.MasterPane.PaneList.Item(0).CurveList.Count - 1

                ' Only curves that pass both checks here get a column. The second loop applies the
                ' same two checks in the same order, so its iNbRow counter lines up with the
                ' column names 0, 1, 2 created here.
                If TypeOf (Chart.MasterPane.PaneList.Item(0).CurveList.Item(k)) Is ZedGraph.CurveItem = True Then

                    If Chart.MasterPane.PaneList.Item(0).CurveList.Item(k).Label.Text <> String.Empty Then

                        'Entete Column
                        If stColumn = String.Empty Then

                            ' Both branches put the separator before the label, so the header
                            ' starts with an empty cell above the date column.
                            stColumn = g.ap(-508470090) & Chart.MasterPane.PaneList.Item(0).CurveList.Item(k).Label.Text

                        Else

                            stColumn &= g.ap(-508470090) & Chart.MasterPane.PaneList.Item(0).CurveList.Item(k).Label.Text

                        End If

                        ' Columns are named by index, not by label, so duplicate curve labels
                        ' cannot clash. At the end, i holds the number of data columns and bounds
                        ' the output loop.
                        GesFineBdd.BddMod.oDataSetMain.Tables(g.ap(-508469412)).Columns.Add(i.ToString, GetType(Decimal))

                        i += 1

                    End If

                End If

            Next

            sb.Append(stColumn)

            sb.AppendLine()

            Dim iNbRow As Integer = 0

            For k = 0 To Chart.MasterPane.PaneList.Item(0).CurveList.Count - 1

                If TypeOf (Chart.MasterPane.PaneList.Item(0).CurveList.Item(k)) Is ZedGraph.CurveItem = True Then

                    If Chart.MasterPane.PaneList.Item(0).CurveList.Item(k).Label.Text <> String.Empty Then

                        'Data left => Right

                        For j = 0 To Chart.MasterPane.PaneList.Item(0).CurveList.Item(k).Points.Count - 1

                            'Result row
                            Dim oRowResult As DataRow = GesFineBdd.BddMod.oDataSetMain.Tables(g.ap(-508469412)).Rows.Find(CType(Chart.MasterPane.PaneList.Item(0).CurveList.Item(k).Points(j), PointPairBase).X)

                            ' The first curve to reach a given X creates the row, and later curves
                            ' fill their own column in that row. A curve with two points at the
                            ' same X keeps the last Y.
                            If oRowResult Is Nothing = True Then

                                'New_Row
                                Dim oRow As DataRow = GesFineBdd.BddMod.oDataSetMain.Tables(g.ap(-508469412)).NewRow()

                                oRow.Item(g.ap(-508475873)) = CType(Chart.MasterPane.PaneList.Item(0).CurveList.Item(k).Points(j), PointPairBase).X

                                ' Y is a Double. Converting NaN or an out-of-range value to
                                ' Decimal throws, which ends in the Catch dialog.
                                oRow.Item(iNbRow.ToString) = CType(CType(Chart.MasterPane.PaneList.Item(0).CurveList.Item(k).Points(j), PointPairBase).Y, Decimal)

                                GesFineBdd.BddMod.oDataSetMain.Tables(g.ap(-508469412)).Rows.Add(oRow)

                            Else

                                oRowResult.Item(iNbRow.ToString) = CType(CType(Chart.MasterPane.PaneList.Item(0).CurveList.Item(k).Points(j), PointPairBase).Y, Decimal)

                            End If

                        Next

                        iNbRow += 1

                    End If

                End If

            Next

            'Parcourir la DataTable

            Dim bTab() As DataRow = GesFineBdd.BddMod.oDataSetMain.Tables(g.ap(-508469412)).Select(g.ap(-508470082), g.ap(-508469653))

            Dim stLine As String = String.Empty

            For Each oRow In bTab

                ' The key is read back as a Double and treated as an OLE Automation date, so each
                ' line starts with a short date string.
                stLine = DateTime.FromOADate(CType(oRow.Item(g.ap(-508475873)), Double)).ToShortDateString

                For k As Integer = 0 To i - 1

                    ' Cells that no point filled stay DBNull and are written as an empty cell,
                    ' which keeps every line aligned with the header.
                    If oRow.Item(k.ToString) IsNot DBNull.Value Then

                        stLine &= g.ap(-508470090) & CType(oRow.Item(k.ToString), Decimal)

                    Else

                        stLine &= g.ap(-508470090)

                    End If

                Next

                sb.Append(stLine)

                sb.AppendLine()

                iNbLine += 1

            Next

            ' The table is removed before the clipboard call, so it is gone even if the clipboard
            ' throws. An exception earlier in the method leaves it for the cleanup at the start of
            ' the next run.
            GesFineBdd.BddMod.oDataSetMain.Tables.Remove(g.ap(-508469412))

            'Coller dans le ClipBoard sb
            System.Windows.Forms.Clipboard.SetDataObject(sb.ToString)

            ' iNbLine counts data lines only; the header line is not included.
            GesFineBdd.BddMod.oMsg.ShowDialog(String.Format(GesFineBdd.BddMod.oRM.GetString(g.ap(-508470140)), iNbLine), GesFineBdd.BddMod.oRM.GetString(g.ap(-508473478)), MessageBoxButtons.OK, MessageBoxIcon.Information)

        Catch ex As Exception

            ' Any failure in the export is shown with its stack trace, and nothing is placed on
            ' the clipboard in that case.
            GesFineBdd.BddMod.oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, g.ap(-508473503), MessageBoxButtons.OK, MessageBoxIcon.None)

        End Try

    End Sub

    ''' <summary>
    ''' Toggles the first of the two settings. Turning it on also turns the second setting off,
    ''' clears every pane and repaints the chart. Turning it off leaves the chart unchanged.
    ''' </summary>
    Private Sub ItemPanelRefreshToTrue_Click(ByVal sender As Object, ByVal e As System.EventArgs)

        Try

            If GesFineBdd.BddMod.GetXml_KeyBoolean(GesFineBdd.BddMod.XmlDocReference, g.ap(-508477109), g.ap(-508473503)) = True Then

                'Désactiver
                GesFineBdd.BddMod.SetXml_KeyValue(g.ap(-508477109), False, g.ap(-508473503))

            Else

                'Activer
                GesFineBdd.BddMod.SetXml_KeyValue(g.ap(-508477109), True, g.ap(-508473503))

                'Désactiver
                GesFineBdd.BddMod.SetXml_KeyValue(g.ap(-508469378), False, g.ap(-508473503))

                For Each oPaneForeach As GraphPane In Chart.MasterPane.PaneList

                    GesFineBdd.BddMod.Graph_Clear(oPaneForeach)

                Next

                Chart.Invalidate()

            End If

        Catch ex As Exception

            GesFineBdd.BddMod.oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, g.ap(-508473503), MessageBoxButtons.OK, MessageBoxIcon.None)

        End Try

    End Sub

    ''' <summary>
    ''' Mirrors the previous handler for the second setting. Here the panes are cleared when the
    ''' setting is turned off, and turning it on disables ZedGraph's point-value tooltips.
    ''' </summary>
    Private Sub ItemPanelBasePerfToTrue_Click(ByVal sender As Object, ByVal e As System.EventArgs)

        Try

            If GesFineBdd.BddMod.GetXml_KeyBoolean(GesFineBdd.BddMod.XmlDocReference, g.ap(-508469378), g.ap(-508473503)) = True Then

                'Désactiver
                GesFineBdd.BddMod.SetXml_KeyValue(g.ap(-508469378), False, g.ap(-508473503))

                For Each oPaneForeach As GraphPane In Chart.MasterPane.PaneList

                    GesFineBdd.BddMod.Graph_Clear(oPaneForeach)

                Next

                Chart.Invalidate()

            Else

                'Activer
                GesFineBdd.BddMod.SetXml_KeyValue(g.ap(-508469378), True, g.ap(-508473503))

                'Désactiver
                GesFineBdd.BddMod.SetXml_KeyValue(g.ap(-508477109), False, g.ap(-508473503))

                Chart.IsShowPointValues = False

            End If

        Catch ex As Exception

            GesFineBdd.BddMod.oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, g.ap(-508473503), MessageBoxButtons.OK, MessageBoxIcon.None)

        End Try

    End Sub

    ''' <summary>
    ''' Each move fetches the status label from the plugin again and passes the second setting's
    ''' current value, so a toggle takes effect on the next move.
    ''' </summary>
    Private Sub StockGraph_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)

        Dim oResult As ToolStripStatusLabel = CType(GesFineBdd.BddMod.Run_FunctionStaticFromPlugin(Path.Combine(My.Application.Info.DirectoryPath, g.ap(-508477216)) _
                           , g.ap(-508477194), g.ap(-508470036), Nothing), ToolStripStatusLabel)

        oToolGraph.Graph_MouseMove(CType(Chart, ZedGraph.ZedGraphControl), oResult, e, GesFineBdd.BddMod.GetXml_KeyBoolean(GesFineBdd.BddMod.XmlDocReference, g.ap(-508469378), g.ap(-508473503)), True, False, False)

    End Sub

    ''' <summary>
    ''' Returning False tells ZedGraph the event was not fully handled, so its own mouse-down
    ''' handling still runs after oToolGraph's.
    ''' </summary>
    Private Function StockGraph_MouseDownEvent(ByVal sender As ZedGraph.ZedGraphControl, ByVal e As System.Windows.Forms.MouseEventArgs) As Boolean

        oToolGraph.Graph_MouseDownEvent(sender, e, GesFineBdd.BddMod.GetXml_KeyBoolean(GesFineBdd.BddMod.XmlDocReference, g.ap(-508469378), g.ap(-508473503)))

        Return False

    End Function

    ''' <summary>
    ''' Returns False for the same reason as the mouse-down handler, so ZedGraph's own mouse-up
    ''' handling still runs.
    ''' </summary>
    Private Function StockGraph_MouseUpEvent(ByVal sender As ZedGraph.ZedGraphControl, ByVal e As System.Windows.Forms.MouseEventArgs) As Boolean

        oToolGraph.Graph_MouseUpEvent(sender, e)

        Return False

    End Function

    Private Sub PanelEx_Resize(ByVal sender As Object, ByVal e As EventArgs)

        Try

            ' The resize work runs only when Chart has three levels of ParentForm; in any other
            ' hosting the handler does nothing.
            If Chart.ParentForm?.ParentForm?.ParentForm Is Nothing = False Then

                'on resize control

                If Chart.MasterPane.PaneList.Count > 0 Then

                    ' Leaves a one-pixel margin on every side: an 800×600 chart gives a pane
                    ' rectangle at (1,1) of size 798×598.
                    Chart.MasterPane.PaneList.Item(0).Rect = New Rectangle(1, 1, Chart.Width - 2, Chart.Height - 2)

                End If

                oToolGraph.Graph_Resize(CType(Chart, ZedGraph.ZedGraphControl))

            End If

        Catch ex As Exception

            GesFineBdd.BddMod.oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, g.ap(-508473503), MessageBoxButtons.OK, MessageBoxIcon.None)

        End Try

    End Sub

    ''' <summary>
    ''' The old and new zoom states are ignored; oToolGraph receives only the control and False.
    ''' </summary>
    Private Sub StockGraph_ZoomEvent(ByVal sender As ZedGraph.ZedGraphControl, ByVal oOldState As ZedGraph.ZoomState, ByVal oNewState As ZedGraph.ZoomState)

        oToolGraph.Graph_ZoomEvent(sender, False)

    End Sub

    ''' <summary>
    ''' Invalidated fires on every repaint request, so this call follows each Invalidate elsewhere
    ''' in the form. It uses the same parent check as the resize handler.
    ''' </summary>
    Private Sub StockGraph_Invalidated(ByVal sender As System.Object, ByVal e As EventArgs)

        If Chart.ParentForm?.ParentForm?.ParentForm Is Nothing = False Then

            oToolGraph.Graph_ZoomEvent(CType(Chart, ZedGraph.ZedGraphControl), False)

        End If

    End Sub

    ''' <summary>
    ''' Loads data only when bRefreshData is True; otherwise it makes a single plugin call.
    ''' eRefreshType is passed through to the price and time-series loaders.
    ''' </summary>
    Private Sub Run_Refresh(ByVal bRefreshData As Boolean, ByVal eRefreshType As RefreshType)

        Try

            'Check 'Securities' TreeView Tag Type Security

            'Force Calcul Since SG Reopen
            '------------------------------

            If bRefreshData = True Then

                ' This plugin call runs before any loading. It pairs with the later call that is
                ' commented as closing the progress bar.
                GesFineBdd.BddMod.Run_SubStaticFromPlugin(Path.Combine(My.Application.Info.DirectoryPath, g.ap(-508477216)) _
                                               , g.ap(-508477194), g.ap(-508477338), {GesFineBdd.BddMod.oRM.GetString(g.ap(-508477319)), True})

                '-----------------------------------------------------------------
                'Get From All Plugin 'tvwSource' (SwitchToTreeView) Security Check
                '------------------------------------------------------------------

                'Get 'Securities' Plugin TreeView

                Dim oResultFromPluginSecurities As Object = GesFineBdd.BddMod.Get_Plugin(g.ap(-508477421), True)

                Dim oTreeViewSecurity As System.Windows.Forms.TreeView = Nothing

                Dim stSecurityId As String = String.Empty

                ' bChecked and bCheckedClassificationSecurity both default to True, so a missing
                ' plugin never shows the nothing-checked message.
                Dim bChecked As Boolean = True

                If oResultFromPluginSecurities Is Nothing = False Then

                    'Security

                    oTreeViewSecurity = CType(CType(oResultFromPluginSecurities, PluginUIInterface.IPlugin).ReturnControlOfItems(), TreeView)

                    ' iIdList selects the root node keyed by its string form. The all-checked test
                    ' below runs only when a node with that key exists.
                    Dim iIdList As Integer = GesFineBdd.BddMod.Get_SecurityListCheck(oTreeViewSecurity, String.Empty).iIdList

                    stSecurityId = GesFineBdd.BddMod.Get_SecurityListIdCheckedFromIdList(oTreeViewSecurity, iIdList, True)

                    'Security Checked

                    If oTreeViewSecurity.Nodes(iIdList.ToString) Is Nothing = False Then

                        bChecked = GesFineBdd.BddMod.Treeview_CtrlAllCheckUnCheck(True, oTreeViewSecurity.Nodes(iIdList.ToString).Nodes, 1)

                    End If

                End If

                'Get 'Type' Security Classification TreeView

                Dim oResultFromPluginSecurityClassification As Object = GesFineBdd.BddMod.Get_Plugin(g.ap(-508477386), True)

                Dim oTreeViewSecurityClassification As System.Windows.Forms.TreeView = Nothing

                Dim bCheckedClassificationSecurity As Boolean = True

                If oResultFromPluginSecurityClassification Is Nothing = False Then

                    'Security Classification

                    oTreeViewSecurityClassification = CType(CType(oResultFromPluginSecurityClassification, PluginUIInterface.IPlugin).ReturnControlOfItems(), TreeView)

                    bCheckedClassificationSecurity = GesFineBdd.BddMod.Treeview_CtrlAllCheckUnCheck(True, oTreeViewSecurityClassification.Nodes, 1)

                End If

                ' oTreeViewSecurityClassification is still Nothing here if its plugin was not
                ' found.
                Dim stClassificationIdSecurity As String = GesFineBdd.BddMod.Get_ClassificationListIdSecurity(oTreeViewSecurityClassification, stSecurityId)

                ' An empty classification list leaves stSecurityId unfiltered; otherwise only ids
                ' present in both lists remain.
                If stClassificationIdSecurity <> String.Empty Then

                    'Apply Filter Classification and Security

                    stSecurityId = GesFineBdd.BddMod.Get_ListFilter(stSecurityId, stClassificationIdSecurity, FilterType.OnlyFilterIn)

                End If

                '----------------------
                'Get From Control Panel
                '-----------------------

                'Init Message with 'Nothing Checked' if no bChecked

                If bCheckedClassificationSecurity = False OrElse bChecked = False Then

                    ' The message shows when either tree reports a failed check from
                    ' Treeview_CtrlAllCheckUnCheck, but loading still goes ahead.
                    Me.LabelX_MessageNoChecked.Visible = True

                Else

                    Me.LabelX_MessageNoChecked.Visible = False

                End If

                'Parameters From Panel
                '------------------------

                Dim dtStartAccount As Date = Tpick2.Value.Date.AddDays(-1)

                ' The start date is one day before the Tpick2 date, so picking the 10th loads from
                ' the 9th. The end date is tpick's date with its time dropped.
                Dim dtEndAccount As Date = tpick.Value.Date

                Dim iIdAccountReportingCurrency As Integer = GesFineBdd.BddMod.GetXml_KeyInteger(GesFineBdd.BddMod.XmlDocReference, g.ap(-508477363), String.Empty)

                ' The account currency comes from the XML settings, while the security currency id
                ' and code come from two plugin calls.
                Dim iIdSecurityReportingCurrency As Integer = CInt(GesFineBdd.BddMod.Run_FunctionStaticFromPlugin(Path.Combine(Path.Combine(My.Application.Info.DirectoryPath, g.ap(-508476568)), g.ap(-508477024)), g.ap(-508476582), g.ap(-508476999), Nothing))

                Dim stSecurityReportingCurrency As String = GesFineBdd.BddMod.Run_FunctionStaticFromPlugin(Path.Combine(My.Application.Info.DirectoryPath, g.ap(-508477216)), g.ap(-508476582), g.ap(-508477033), Nothing).ToString

                '------------------------
                'Run 'Price' History Load
                '------------------------

                'Set 'Price' TimeSeries Table + Datasource (Datapoint + PP) 
                GesFineBdd.BddMod.SecurityTSGraph_DataTableOfTSPoint(iIdSecurityReportingCurrency, iIdAccountReportingCurrency, g.ap(-508470069), dtStartAccount, dtEndAccount, False, stSecurityId, Me.ComboBoxEx_PriceSource.SelectedIndex, stSecurityReportingCurrency, True, True)

                'Set MD SQL Where from 'Price' TimeSeries
                Dim stTimeSeriesSQLWhere As String = GesFineBdd.BddMod.Get_SQLWhereFromDataTable(g.ap(-508476981), g.ap(-508470069), GesFineBdd.BddMod.oDataSetMain, False)

                'Set MD Datasource 'Price' Transaction
                GesFineBdd.BddMod.SecurityTSGraph_DataTableOfPrice(eRefreshType, g.ap(-508470238), dtStartAccount, dtEndAccount, stTimeSeriesSQLWhere, stSecurityReportingCurrency, 0, Me.ComboBoxEx_ConvSourceReportingCurrency.SelectedIndex, True)

                'Get RC Security Id for SQLWhere Account

                Dim stAccountSQLWhere As String = String.Empty

                ' The price time-series table is loaded first because the SQL filter for the price
                ' load is built from it. stAccountSQLWhere starts empty and is passed here before
                ' both SecurityTSLoad calls below. Those two calls differ in their table names and
                ' in taking the start date versus the end date.
                Dim aListIdAccountReportingCurrencyCheck As ArrayList = GesFineBdd.BddMod.Get_AccountListSecurityCheck(stAccountSQLWhere)

                'Set TS Value of Account
                GesFineBdd.BddMod.SecurityTSLoad(iIdAccountReportingCurrency, iIdSecurityReportingCurrency, eRefreshType, g.ap(-508470220), Nothing, Me.ComboBoxEx_ConvSourceReportingCurrency.SelectedIndex, False, stAccountSQLWhere, False, stSecurityId, dtStartAccount, True, stSecurityReportingCurrency, True)

                'Base 100
                GesFineBdd.BddMod.SecurityTSLoad(iIdAccountReportingCurrency, iIdSecurityReportingCurrency, eRefreshType, g.ap(-508470253), g.ap(-508470172), Me.ComboBoxEx_ConvSourceReportingCurrency.SelectedIndex, False, stAccountSQLWhere, False, stSecurityId, dtEndAccount, True, stSecurityReportingCurrency, False)

                'Update Coupon CurrencyId of TS Coupon
                SecurityTSGraph_DataTableOfTSCashFlow(iIdAccountReportingCurrency, iIdSecurityReportingCurrency, stSecurityReportingCurrency, g.ap(-508470220), g.ap(-508470253), dtStartAccount, dtEndAccount)

                'Remove TS Load
                '---------------

                If GesFineBdd.BddMod.oDataSetMain.Tables(g.ap(-508470220)) Is Nothing = False Then

                    ' The five load tables are dropped right after the cash-flow step. Any code
                    ' that reads them by name must run before this block; RefreshGainPRTGV below
                    ' receives its inputs as arguments.
                    GesFineBdd.BddMod.oDataSetMain.Tables.Remove(g.ap(-508470220))

                End If

                If GesFineBdd.BddMod.oDataSetMain.Tables(g.ap(-508470253)) Is Nothing = False Then

                    GesFineBdd.BddMod.oDataSetMain.Tables.Remove(g.ap(-508470253))

                End If

                If GesFineBdd.BddMod.oDataSetMain.Tables(g.ap(-508470172)) Is Nothing = False Then

                    GesFineBdd.BddMod.oDataSetMain.Tables.Remove(g.ap(-508470172))

                End If

                If GesFineBdd.BddMod.oDataSetMain.Tables(g.ap(-508470238)) Is Nothing = False Then

                    GesFineBdd.BddMod.oDataSetMain.Tables.Remove(g.ap(-508470238))

                End If

                If GesFineBdd.BddMod.oDataSetMain.Tables(g.ap(-508470069)) Is Nothing = False Then

                    GesFineBdd.BddMod.oDataSetMain.Tables.Remove(g.ap(-508470069))

                End If

                '---------------------
                'Update MasterDetails
                '---------------------

                'Get SecurityStructure From SecurityListId

                Dim oSecurityStructure() As SecurityStock = GesFineBdd.BddMod.Get_SecurityStructureFromSecurityId(oTreeViewSecurity, stSecurityId)

                'Update 'SecurityStock' MD
                RefreshGainPRTGV(stSecurityReportingCurrency, oSecurityStructure, aListIdAccountReportingCurrencyCheck, dtStartAccount, dtEndAccount)

                '-------------------------------
                'Get All Totals from 'SGTag' MD
                '--------------------------------

                Dim stTotalSG As String = String.Empty

                ' The running totals begin at zero, so an empty grid yields zero gain and coupon
                ' and takes the zero-divisor branch below.
                Dim dcTotalGainSG As Decimal = 0
                Dim dcTotalCouponSG As Decimal = 0
                Dim dcTotalSDTAID As Decimal = 0
                Dim iTotalDecimalDisplayMax As Integer = 0
                Dim iTotalDecimalMax As Integer = 0

                ' Totals are read only when Panel2 holds exactly one control, which is cast to a
                ' TreeGridView. A control of any other type throws into the Catch.
                If Panel2.Controls.Count = 1 Then

                    ' Only root nodes are summed; child nodes are not visited.
                    For Each oRowMain As AdvancedDataGridView.TreeGridNode In CType(Panel2.Controls.Item(0), AdvancedDataGridView.TreeGridView).Nodes

                        'TotalDecimalMax 'TotalDecimalDisplayMax
                        '-----------------------------------------

                        Dim oSGTagMain As SGTag = CType(oRowMain.Tag, SGTag)

                        ' Every root node's Tag is cast to SGTag, and a Tag of another type throws
                        ' into the Catch.
                        dcTotalGainSG += oSGTagMain.dcGain

                        dcTotalCouponSG += oSGTagMain.dcCoupon

                        'Invest
                        dcTotalSDTAID += oSGTagMain.dcSumDivisorToAnnualIndicator

                        'Total Decimal Display Max
                        If iTotalDecimalMax < oSGTagMain.strAccount.iNbDecimalMax Then iTotalDecimalMax = oSGTagMain.strAccount.iNbDecimalMax

                        ' The largest precision found among the accounts is used for all totals,
                        ' so no account's digits are cut.
                        If iTotalDecimalDisplayMax < oSGTagMain.strAccount.iNbDecimalDisplay Then iTotalDecimalDisplayMax = oSGTagMain.strAccount.iNbDecimalDisplay

                    Next

                End If

                Dim stPotentialPercent As String

                ' Decimal division by zero throws, so a zero divisor shows a resource text
                ' instead. For example, gain 150, coupon 50 and divisor -4000 give 200/4000×100 =
                ' 5, shown with two decimals. Math.Abs keeps the divisor's sign out of the result.
                If dcTotalSDTAID <> 0 Then

                    stPotentialPercent = GesFineBdd.BddMod.FormatNumber_Transaction((((dcTotalGainSG + dcTotalCouponSG) / Math.Abs(dcTotalSDTAID)) * 100), 2, 2, True, False) & g.ap(-508470201)

                Else

                    stPotentialPercent = GesFineBdd.BddMod.oRM.GetString(g.ap(-508470193))

                End If

                ' The format string takes three values: gain plus coupon, coupon alone, and the
                ' percent text.
                stTotalSG = GesFineBdd.BddMod.SpaceEx(1) & String.Format(GesFineBdd.BddMod.oRM.GetString(g.ap(-508470184)), GesFineBdd.BddMod.FormatNumber_Transaction(dcTotalGainSG + dcTotalCouponSG, iTotalDecimalMax, iTotalDecimalDisplayMax, True, False), GesFineBdd.BddMod.FormatNumber_Transaction(dcTotalCouponSG, iTotalDecimalMax, iTotalDecimalDisplayMax, True, False), stPotentialPercent)

                'Update Global Status Line
                Dim stTotalShare As String = String.Empty

                ' stTotalShare is always empty here; only the security-gain total is passed.
                GesFineBdd.BddMod.Run_SubStaticFromPlugin(Path.Combine(My.Application.Info.DirectoryPath, g.ap(-508477216)), g.ap(-508477194), g.ap(-508475656) _
                                                               , {g.ap(-508469840), stTotalSG, stTotalShare})

                'Close Progress Bar if Open
                '----------------------------
                GesFineBdd.BddMod.Run_SubStaticFromPlugin(Path.Combine(My.Application.Info.DirectoryPath, g.ap(-508477216)), g.ap(-508477194), g.ap(-508477242) _
                                               , {True})

                ' The flag is cleared only at the end of the successful path. If anything above
                ' throws, it keeps its previous value.
                SecurityGainSetting.bNeedUpdateModGainGrid = False

            Else

                ' Without a data refresh, only this plugin call runs, using the same first
                ' argument as the status-line update.
                GesFineBdd.BddMod.Run_SubStaticFromPlugin(Path.Combine(My.Application.Info.DirectoryPath, g.ap(-508477216)), g.ap(-508477194), g.ap(-508475853) _
                                               , {g.ap(-508469840)})

            End If

        Catch ex As Exception

            ' A failure anywhere in the refresh skips the remaining steps, including closing the
            ' progress bar and clearing the update flag.
            GesFineBdd.BddMod.oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, g.ap(-508473503), MessageBoxButtons.OK, MessageBoxIcon.None)

        End Try

    End Sub

#End Region

End Class
