' Drives the gain grid of the F_SG form: a tree grid held as the only child of Panel2 is built or
' reused, filled by BddMod helpers, totalled deepest level first, given percent-of-total shares,
' and then has its expand state restored or set. Grid event handlers make the first column act as
' links that open other plugins, and save column widths and order into the ColumnsAfterRefresh XML
' setting. Most handlers act only when Panel2 holds exactly one control and read the grid from
' Controls(0). The grouping combo TS_cbInflation decides whether level 1 nodes are accounts or
' securities, and print, export and column-list actions pass the grid's columns to routines run
' from the plugin file.
Imports GesFineBdd.BddMod
Imports GesFineBdd.BddStruct
Imports GesFineBdd.BddCst

Partial Public Class F_SG
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Rebuilds the tree for the chosen grouping; the account filter, security stock array and
    ''' selected accounts feed the tree build, and the two dates feed the level totals.
    ''' </summary>
    Private Sub RefreshGainPRTGV(ByVal stAccountIsin As String, ByVal astSecurityStock() As SecurityStock, ByVal aiAccountsSelected As ArrayList, ByVal dToday As Date, ByVal dPrevious As Date)
        Dim oGainPRGroupingBy As GainPRGroupingBy
        Dim _TGV As AdvancedDataGridView.TreeGridView
        Dim stNodeExpand As String
        Dim ilvl As Integer

        Try

            ' Stays empty unless a saved expand state is captured below, and it is only applied
            ' when stParametersSaved2 is set.
            stNodeExpand = String.Empty

            ' A new grid is built when none exists yet, and on every refresh under Mono, where the
            ' existing grid is replaced rather than cleared.
            If Me.Panel2.Controls.Count = 0 OrElse GesFineBdd.BddMod.bRunUnderMono = True Then

                ' Expand state is read from the old grid before that grid is removed, so the new
                ' grid can reopen the same nodes.
                If Me.Panel2.Controls.Count = 1 AndAlso SecurityGainSetting.stParametersSaved2 <> String.Empty Then
                    stNodeExpand = GesFineBdd.BddMod.TreeGridView_GetNodeExpand(CType(Me.Panel2.Controls(0), AdvancedDataGridView.TreeGridView))
                End If

                _TGV = GesFineBdd.BddMod.TGV_BuildTGVGainPR()

                ' In this method handlers are attached only to freshly built grids; a reused grid
                ' keeps the ones attached when it was built, so they are not added twice.
                AddHandler _TGV.CellContentClick, AddressOf CellContentClickTGV
                AddHandler _TGV.CellMouseEnter, AddressOf CellMouseEnterTGV
                AddHandler _TGV.CellMouseLeave, AddressOf CellMouseLeaveTGV
                AddHandler _TGV.ColumnWidthChanged, AddressOf ColumnWidthChangedTGV
                AddHandler _TGV.ColumnDisplayIndexChanged, AddressOf ColumnDisplayIndexChangedTGV
                AddHandler _TGV.LostFocus, AddressOf TGV_LostFocus
                _TGV.ContextMenuStrip = Me.CMenu_ChartDate
                GesFineBdd.BddMod.Translate_TGV_GainPR(_TGV, Me.TS_cbInflation)
                ' Column layout is read from the ColumnsAfterRefresh setting, the same string that
                ' the width and display-index handlers below update.
                GesFineBdd.BddMod.DGV_Apply_DisplayColumn(_TGV.Columns, GesFineBdd.BddMod.GetXml_KeyString(GesFineBdd.BddMod.XmlDocReference, BddCst.ColumnConst.ColumnsAfterRefresh, STR_PluginNameSecurityGain), SecurityGainVariable.bGlobalInProgress)

                ' The old grid is dropped and the new one put at child index 0, which keeps the
                ' Controls(0) lookups used by the other handlers pointing at it.
                If Me.Panel2.Controls.Count = 1 Then Me.Panel2.Controls.RemoveAt(0)
                Me.Panel2.Controls.Add(_TGV)
                Me.Panel2.Controls.SetChildIndex(_TGV, 0)
            Else
                ' On reuse the nodes are cleared and only the first column header is retitled with
                ' the grouping name, since the columns themselves stay.
                _TGV = CType(Me.Panel2.Controls(0), AdvancedDataGridView.TreeGridView)

                If SecurityGainSetting.stParametersSaved2 <> String.Empty Then
                    stNodeExpand = GesFineBdd.BddMod.TreeGridView_GetNodeExpand(_TGV)
                End If

                _TGV.Nodes.Clear()
                _TGV.Columns(0).HeaderText = Me.TS_cbInflation.SelectedItem.ToString
            End If

            ' The combo index is cast straight to GainPRGroupingBy, so the combo items must stay
            ' in the enum's order.
            oGainPRGroupingBy = CType(Me.TS_cbInflation.SelectedIndex, GainPRGroupingBy)

            GesFineBdd.BddMod.TGV_BuildTreeGainPR(_TGV, _TGV.Nodes, oGainPRGroupingBy, Title_GainPR, stAccountIsin, astSecurityStock, aiAccountsSelected)

            ' Regroup1 is applied deepest level first, level 2 then level 1, and all of it runs
            ' before any percent of total is computed from the gain cells.
            For ilvl = 2 To 1 Step -1
                GesFineBdd.BddMod.TGV_CalculGainPRRegroup1(_TGV, _TGV.Nodes, ilvl, Title_GainPR, dToday, dPrevious)
            Next ilvl

            ' Percent shares are computed among the children of each level 2 node, then among the
            ' children of each level 1 node; the call after the loop does the same among the
            ' top-level nodes.
            For ilvl = 2 To 1 Step -1
                TGV_CalculGainPRRegroup2(_TGV, _TGV.Nodes, ilvl)
            Next ilvl

            TGV_CalculGainPRRegroup2(_TGV, _TGV.Nodes)

            ' With no saved state, Account grouping opens every top-level node that has children
            ' and other groupings expand nothing here; otherwise the captured state is reapplied.
            If SecurityGainSetting.stParametersSaved2 = String.Empty Then

                If oGainPRGroupingBy = GainPRGroupingBy.Account Then

                    Dim oNode As AdvancedDataGridView.TreeGridNode
                    For Each oNode In _TGV.Nodes

                        If oNode.HasChildren Then
                            oNode.Expand() 'expand all Accounts
                        End If

                    Next
                End If

            Else
                GesFineBdd.BddMod.TreeGridView_SetNodeExpand(_TGV, stNodeExpand)
            End If

            ' Clears the selection of the first visible cell after the rebuild.
            If _TGV.FirstDisplayedCell IsNot Nothing Then _TGV.FirstDisplayedCell.Selected = False
            ' The saved state is used up by this refresh, so later refreshes fall back to the
            ' default expansion unless the setting is written again.
            SecurityGainSetting.stParametersSaved2 = String.Empty

        Catch ex As Exception
            ' Any error in the refresh is shown in a dialog with its stack trace and is not
            ' rethrown; every handler in this class follows the same pattern.
            GesFineBdd.BddMod.oMsg.ShowDialog(ex.Message & System.Environment.NewLine & ex.StackTrace, STR_PluginNameSecurityGain, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try

    End Sub 'RefreshGainPRTGV

    'need to call with 2 for parents of parents
    Private Sub TGV_CalculGainPRRegroup2(ByVal oTGV As AdvancedDataGridView.TreeGridView,
                                      ByVal nodes As AdvancedDataGridView.TreeGridNodeCollection,
                                      ByVal iLevel As Integer)

        Dim node As AdvancedDataGridView.TreeGridNode

        Try

            ' Walks the whole subtree depth first: a node at iLevel gets its children's shares,
            ' and recursion continues below it either way, so one call reaches every node of that
            ' level at any depth. Called with 2, the children of each level 2 node get shares
            ' among their siblings, and level 1 nodes get nothing from that call.
            For Each node In nodes

                If node.Level = iLevel Then TGV_CalculGainPRRegroup2(oTGV, node.Nodes)
                TGV_CalculGainPRRegroup2(oTGV, node.Nodes, iLevel)

            Next node

        Catch ex As Exception
            GesFineBdd.BddMod.oMsg.ShowDialog(ex.Message & System.Environment.NewLine & ex.StackTrace, STR_PluginNameSecurityGain, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try

    End Sub 'TGV_CalculGainPRRegroup2

    ''' <summary>
    ''' Computes each node's share of its siblings' next-day and last-day gains, with a first pass
    ''' that sums and a second pass that divides.
    ''' </summary>
    Private Sub TGV_CalculGainPRRegroup2(ByVal oTGV As AdvancedDataGridView.TreeGridView,
                                      ByVal nodes As AdvancedDataGridView.TreeGridNodeCollection)

        Dim oParentNode As AdvancedDataGridView.TreeGridNode

        Try

            ' Decimal totals over the given siblings; cells holding Nothing are skipped, so they
            ' add nothing to the total.
            Dim iNextDayShareTot As Decimal = 0D
            Dim iLastDayShareTot As Decimal = 0D
            For Each oParentNode In nodes

                If oParentNode.Cells(oTGV.Columns(BddCst.ColumnConst.NextDayGain).Index).Value IsNot Nothing Then iNextDayShareTot += CDec(oParentNode.Cells(oTGV.Columns(BddCst.ColumnConst.NextDayGain).Index).Value)
                If oParentNode.Cells(oTGV.Columns(BddCst.ColumnConst.LastDayGain).Index).Value IsNot Nothing Then iLastDayShareTot += CDec(oParentNode.Cells(oTGV.Columns(BddCst.ColumnConst.LastDayGain).Index).Value)

            Next oParentNode

            ' Example: siblings with next-day gains 30 and 70 get 0.3 and 0.7, formatted by
            ' PercentD; with mixed signs, 50 and -30 give a total of 20 and shares of 2.5 and
            ' -1.5, so shares can fall outside the 0 to 1 range.
            For Each oParentNode In nodes

                ' A node without a gain value gets no share cell written at all.
                If oParentNode.Cells(oTGV.Columns(BddCst.ColumnConst.NextDayGain).Index).Value IsNot Nothing Then

                    If iNextDayShareTot <> 0D Then
                        oParentNode.Cells(oTGV.Columns(BddCst.ColumnConst.NextDayGainPercentOfTotal).Index).Value = (CDec(oParentNode.Cells(oTGV.Columns(BddCst.ColumnConst.NextDayGain).Index).Value) / iNextDayShareTot).ToString(BddCst.FormatNumeric.PercentD)
                    Else
                        ' A zero total, including values that cancel out, writes a formatted zero
                        ' instead of dividing by zero.
                        oParentNode.Cells(oTGV.Columns(BddCst.ColumnConst.NextDayGainPercentOfTotal).Index).Value = 0.ToString(BddCst.FormatNumeric.PercentD)
                    End If

                End If

                If oParentNode.Cells(oTGV.Columns(BddCst.ColumnConst.LastDayGain).Index).Value IsNot Nothing Then

                    If iLastDayShareTot <> 0D Then
                        oParentNode.Cells(oTGV.Columns(BddCst.ColumnConst.LastDayGainPercentOfTotal).Index).Value = (CDec(oParentNode.Cells(oTGV.Columns(BddCst.ColumnConst.LastDayGain).Index).Value) / iLastDayShareTot).ToString(BddCst.FormatNumeric.PercentD)
                    Else
                        oParentNode.Cells(oTGV.Columns(BddCst.ColumnConst.LastDayGainPercentOfTotal).Index).Value = 0.ToString(BddCst.FormatNumeric.PercentD)
                    End If

                End If

            Next oParentNode

        Catch ex As Exception
            GesFineBdd.BddMod.oMsg.ShowDialog(ex.Message & System.Environment.NewLine & ex.StackTrace, STR_PluginNameSecurityGain, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try

    End Sub 'TGV_CalculGainPRRegroup2

    ''' <summary>
    ''' Saves the new grouping index and marks the grid for update before refreshing; while
    ''' bGlobalInProgress is True, combo changes are neither saved nor refreshed.
    ''' </summary>
    Private Sub GainPRGroupingByIndexChanged(ByVal sender As Object, ByVal e As EventArgs)
        If SecurityGainVariable.bGlobalInProgress = False Then
            GesFineBdd.BddMod.SetXml_KeyValue(GainPRGroupingByKey, CType(Me.TS_cbInflation.SelectedIndex, Object), STR_PluginNameSecurityGain)
            SecurityGainSetting.bNeedUpdateModGainGrid = True
            RefreshSecurityGain(RefreshType.ComboAccount)
        End If
    End Sub

    Private Sub CellContentClickTGV(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs)

        Dim oTGV As AdvancedDataGridView.TreeGridView
        Dim oNode As AdvancedDataGridView.TreeGridNode
        Dim oSGTag As New SGTag

        Try

            ' Only data rows in the first column act as links; header cells report RowIndex -1.
            If e.RowIndex <> -1 AndAlso e.ColumnIndex = CType(sender, DataGridView).Columns(0).Index Then

                oTGV = CType(sender, AdvancedDataGridView.TreeGridView)
                oNode = oTGV.GetNodeForRow(e.RowIndex)
                ' The node tag is read as an SGTag that carries the account and security of that
                ' row.
                oSGTag = CType(oNode.Tag, SGTag)

                Dim oGainPRGroupingBy As GainPRGroupingBy
                oGainPRGroupingBy = CType(Me.TS_cbInflation.SelectedIndex, GainPRGroupingBy)
                Dim skipAccount As Boolean = False
                Dim folderSecurity As Boolean = False
                ' The meaning of a level flips with the grouping: under Account grouping level 1
                ' is an account and level 2 a security, and under Security grouping it is the
                ' reverse; other levels open nothing.
                Select Case oGainPRGroupingBy
                    Case GainPRGroupingBy.Account
                        Select Case oNode.Level
                            Case 1 'Account
                                skipAccount = True
                            Case 2 'Security
                                folderSecurity = True
                        End Select
                    Case GainPRGroupingBy.Security
                        Select Case oNode.Level
                            Case 1 'Security
                                folderSecurity = True
                            Case 2 'Account
                                skipAccount = True
                        End Select
                End Select

                If skipAccount Then
                    ' Bank, cash, capitalize-income, debit and loan accounts open Account_SG,
                    ' security accounts open Portfolio_SG, and both filter on the account id; any
                    ' other kind opens nothing.
                    Select Case oSGTag.strAccount.Kind
                        Case AType.Bank, AType.Cash, AType.CapitalizeIncome, AType.SecurityDebit, AType.SecurityLoan
                            GesFineBdd.BddMod.Select_PluginMain(Account_SG, True, Account_Filter & oSGTag.strAccount.iIdAccount & Operator_And)
                        Case AType.Security
                            GesFineBdd.BddMod.Select_PluginMain(Portfolio_SG, True, Account_Filter & oSGTag.strAccount.iIdAccount & Operator_And)
                    End Select
                End If

                If folderSecurity Then
                    ' Opens Bookmark_SG filtered on data type -3 and on the row's security id.
                    GesFineBdd.BddMod.Select_PluginMain(Bookmark_SG, True, TypeOfData_Filter & -3 & Operator_And & Security_Filter & oSGTag.strSecurity.iIdSecurity & Operator_And)
                End If
            End If

        Catch ex As Exception
            GesFineBdd.BddMod.oMsg.ShowDialog(ex.Message & System.Environment.NewLine & ex.StackTrace, STR_PluginNameSecurityGain, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try

    End Sub 'CellContentClickTGV

    Private Sub CellMouseEnterTGV(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs)
        Try
            ' Styles the link cell like a hyperlink on hover; CellMouseLeaveTGV undoes the same
            ' three settings.
            If e.RowIndex <> -1 AndAlso e.ColumnIndex = CType(sender, DataGridView).Columns(0).Index Then
                CType(sender, DataGridView).Cursor = Cursors.Hand
                ' A new Font is created on each hover from the main font's name and size, with the
                ' style that Set_FontStyleAddOnly returns for Underline.
                CType(sender, DataGridView).Rows(e.RowIndex).Cells(e.ColumnIndex).Style.Font = New Font(GesFineBdd.BddMod.oFontMain.Name, GesFineBdd.BddMod.oFontMain.Size, GesFineBdd.BddMod.Set_FontStyleAddOnly(GesFineBdd.BddMod.oFontMain.Style, FontStyle.Underline))
                CType(sender, DataGridView).Rows(e.RowIndex).Cells(e.ColumnIndex).Style.ForeColor = GesFineBdd.GesFineColor.ColorLink
            End If
        Catch ex As Exception
            GesFineBdd.BddMod.oMsg.ShowDialog(ex.Message & System.Environment.NewLine & ex.StackTrace, STR_PluginNameSecurityGain, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub 'CellMouseEnterTGV

    Private Sub CellMouseLeaveTGV(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs)
        Try
            If e.RowIndex <> -1 AndAlso e.ColumnIndex = CType(sender, DataGridView).Columns(0).Index Then
                ' Leave uses the same helper with Regular and resets colour and cursor, so enter
                ' and leave must stay paired or cells stay underlined.
                CType(sender, DataGridView).Rows(e.RowIndex).Cells(e.ColumnIndex).Style.Font = New Font(GesFineBdd.BddMod.oFontMain.Name, GesFineBdd.BddMod.oFontMain.Size, GesFineBdd.BddMod.Set_FontStyleAddOnly(GesFineBdd.BddMod.oFontMain.Style, FontStyle.Regular))
                CType(sender, DataGridView).Rows(e.RowIndex).Cells(e.ColumnIndex).Style.ForeColor = GesFineBdd.GesFineColor.ColorText
                CType(sender, DataGridView).Cursor = Cursors.Default
            End If
        Catch ex As Exception
            GesFineBdd.BddMod.oMsg.ShowDialog(ex.Message & System.Environment.NewLine & ex.StackTrace, STR_PluginNameSecurityGain, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub 'CellMouseLeaveTGV

    'column width, need to record settings
    Private Sub ColumnWidthChangedTGV(ByVal sender As Object, ByVal e As DataGridViewColumnEventArgs)
        Try
            ' Width changes made while bGlobalInProgress is True are not saved; otherwise the
            ' column's new width is written into the settings string, which is then stored back.
            If SecurityGainVariable.bGlobalInProgress = False Then
                Dim sParam As String
                sParam = GesFineBdd.BddMod.GetXml_KeyString(XmlDocReference, BddCst.ColumnConst.ColumnsAfterRefresh, STR_PluginNameSecurityGain)
                GesFineBdd.BddMod.DGV_Set_DisplayColumnWidth(sParam, e.Column.Index, e.Column.Width)
                GesFineBdd.BddMod.SetXml_KeyValue(BddCst.ColumnConst.ColumnsAfterRefresh, sParam, STR_PluginNameSecurityGain)
            End If
        Catch ex As Exception
            GesFineBdd.BddMod.oMsg.ShowDialog(ex.Message & System.Environment.NewLine & ex.StackTrace, STR_PluginNameSecurityGain, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub 'ColumnWidthChangedTGV

    'column DisplayOrder, need to record settings
    Private Sub ColumnDisplayIndexChangedTGV(ByVal sender As Object, ByVal e As DataGridViewColumnEventArgs)
        Try
            ' Unlike the width handler, this reads the order from the grid in Panel2 rather than
            ' from the sender, so it also needs exactly one control there.
            If SecurityGainVariable.bGlobalInProgress = False AndAlso Me.Panel2.Controls.Count = 1 Then
                Dim sParam As String
                sParam = GesFineBdd.BddMod.GetXml_KeyString(XmlDocReference, BddCst.ColumnConst.ColumnsAfterRefresh, STR_PluginNameSecurityGain)
                GesFineBdd.BddMod.DGV_Set_DisplayColumnIndex(CType(Me.Panel2.Controls(0), AdvancedDataGridView.TreeGridView).Columns, sParam)
                GesFineBdd.BddMod.SetXml_KeyValue(BddCst.ColumnConst.ColumnsAfterRefresh, sParam, STR_PluginNameSecurityGain)
            End If
        Catch ex As Exception
            GesFineBdd.BddMod.oMsg.ShowDialog(ex.Message & System.Environment.NewLine & ex.StackTrace, STR_PluginNameSecurityGain, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub 'ColumnDisplayIndexChangedTGV

    Private Sub TGV_LostFocus(ByVal sender As Object, ByVal e As EventArgs)
        'to avoid multiselect through TGV focused=false under mono and line not select anymore
        Try
            If Me.Panel2.Controls.Count = 1 Then
                Dim tgv As AdvancedDataGridView.TreeGridView = CType(Me.Panel2.Controls(0), AdvancedDataGridView.TreeGridView)
                ' Turning MultiSelect off and back on is the whole action, and the grid always
                ' ends with MultiSelect True.
                tgv.MultiSelect = False
                tgv.MultiSelect = True
            End If
        Catch ex As Exception
            GesFineBdd.BddMod.oMsg.ShowDialog(ex.Message & System.Environment.NewLine & ex.StackTrace, STR_PluginNameSecurityGain, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    Private Sub CollapseOne()
        Try
            ' Passes 1 as the level argument and does nothing when no grid is present.
            If Me.Panel2.Controls.Count = 1 Then TreeGridView_Collapse1Level(CType(Me.Panel2.Controls(0), AdvancedDataGridView.TreeGridView), 1)
        Catch ex As Exception
            GesFineBdd.BddMod.oMsg.ShowDialog(ex.Message & System.Environment.NewLine & ex.StackTrace, STR_PluginNameSecurityGain, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    Private Sub ExpandOne()
        Try
            If Me.Panel2.Controls.Count = 1 Then TreeGridView_Expand1Level(CType(Me.Panel2.Controls(0), AdvancedDataGridView.TreeGridView), 1)
        Catch ex As Exception
            GesFineBdd.BddMod.oMsg.ShowDialog(ex.Message & System.Environment.NewLine & ex.StackTrace, STR_PluginNameSecurityGain, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' The button and menu handlers below share CollapseOne and ExpandOne, so both paths behave
    ''' alike.
    ''' </summary>
    Private Sub BtCollapse_Click(ByVal sender As Object, ByVal e As EventArgs)
        CollapseOne()
    End Sub

    Private Sub BtExpand_Click(ByVal sender As Object, ByVal e As EventArgs)
        ExpandOne()
    End Sub

    Private Sub TSMICollapse_Click(ByVal sender As Object, ByVal e As EventArgs)
        CollapseOne()
    End Sub

    Private Sub TSMIExpand_Click(ByVal sender As Object, ByVal e As EventArgs)
        ExpandOne()
    End Sub

    Private Sub RefreshColumnList(ByVal sender As Object, ByVal e As EventArgs)
        'translate list columns names
        'load selected columns of the list for display and refresh

        Try
            ' Builds a single ListColumns descriptor of this grid for the column-list routine run
            ' from the plugin file.
            Dim arrcolumn As New SortedList
            Dim columns As New ListColumns
            columns.stPluginName = STR_PluginNameSecurityGain
            columns.stBoardName = oRM.GetString(BddCst.BoardNameConst.Undefined)

            'load columns
            If Me.Panel2.Controls.Count = 1 Then RefreshSecurityGain(RefreshType.ComboAccount)
            ' The columns are taken after the refresh above, so the list reflects the rebuilt
            ' grid.
            columns.oColumns = New DataGridViewColumnCollection() {DirectCast(Me.Panel2.Controls(0), AdvancedDataGridView.TreeGridView).Columns}

            'columns list to display
            columns.stKeyRegistry = BddCst.ColumnConst.ColumnsAfterRefresh
            columns.stColumnSetting = GesFineBdd.BddMod.GetXml_KeyString(XmlDocReference, BddCst.ColumnConst.ColumnsAfterRefresh, STR_PluginNameSecurityGain)
            columns.iColumnBeginIndexAlwaysInvisible = -1
            arrcolumn.Add(0, columns) 'the index must be the panel Panel1 left:Panel2 right:Panel3

            ' The plugin routine receives the form handle, the descriptor list and 0.
            Run_SubStaticFromPlugin(IO.Path.Combine(My.Application.Info.DirectoryPath, BddCst.FilePluginName), BddCst.NamespacePluginName, CallRefreshViewColumnProc, {Me.Handle, arrcolumn, 0})
        Catch ex As Exception
            GesFineBdd.BddMod.oMsg.ShowDialog(ex.Message & System.Environment.NewLine & ex.StackTrace, STR_PluginNameSecurityGain, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub 'RefreshColumnList

    Private Sub TSMIDefaultColumn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            ' The default GainPeriod layout is saved first, so it persists even with no grid
            ' showing, and is then applied to the grid if one exists.
            GesFineBdd.BddMod.SetXml_KeyValue(BddCst.ColumnConst.ColumnsAfterRefresh, ColumnDefault.GainPeriod, STR_PluginNameSecurityGain)

            'display this segment on the grid
            If Me.Panel2.Controls.Count = 1 Then GesFineBdd.BddMod.DGV_Apply_DisplayColumn(DirectCast(Me.Panel2.Controls(0), AdvancedDataGridView.TreeGridView).Columns, ColumnDefault.GainPeriod, SecurityGainVariable.bGlobalInProgress)

        Catch ex As Exception
            GesFineBdd.BddMod.oMsg.ShowDialog(ex.Message & System.Environment.NewLine & ex.StackTrace, STR_PluginNameSecurityGain, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub 'TSMIDefaultColumn_Click

    Private Sub PrintProfile_Refresh(ByVal sender As Object, ByVal e As EventArgs)

        Dim stPluginData As String

        Try

            ' The extend text is reset to the selected bookmark name only when it does not already
            ' start with that name, which keeps any text after the name.
            If GesFineBdd.BddMod.stNameOfSelectedBookmark <> String.Empty AndAlso Not Me.TSmenu_extend_Txt.Text.StartsWith(GesFineBdd.BddMod.stNameOfSelectedBookmark) Then
                Me.TSmenu_extend_Txt.Text = GesFineBdd.BddMod.stNameOfSelectedBookmark
            End If

            ' Plugin data for the selected program is fetched from the plugin file and used to
            ' fill the printing-profile items of TSS_btExtend.
            stPluginData = GesFineBdd.BddMod.Run_FunctionStaticFromPlugin(IO.Path.Combine(My.Application.Info.DirectoryPath, BddCst.FilePluginName), BddCst.NamespacePluginFunction, BddCst.GetPluginDataSelectedPrg, Nothing).ToString

            GesFineBdd.BddMod.PrintingProfiles_LoadItem(Me.TSS_btExtend, stPluginData)

        Catch ex As Exception
            GesFineBdd.BddMod.oMsg.ShowDialog(ex.Message & System.Environment.NewLine & ex.StackTrace, STR_PluginNameSecurityGain, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub 'PrintProfile_Refresh

    Private Sub PrintSendExcel(ByVal sender As Object, ByVal e As EventArgs)

        Dim stPluginData As String
        Dim stPluginName As String

        Try

            If Me.Panel2.Controls.Count = 1 Then

                ' The same plugin data gives the display name, and both go with the grid columns
                ' and the checked printing profile to the print-grid routine.
                stPluginData = GesFineBdd.BddMod.Run_FunctionStaticFromPlugin(IO.Path.Combine(My.Application.Info.DirectoryPath, BddCst.FilePluginName), BddCst.NamespacePluginFunction, BddCst.GetPluginDataSelectedPrg, Nothing).ToString

                stPluginName = GesFineBdd.BddMod.Get_PluginNameDisplay(stPluginData)

                Run_SubStaticFromPlugin(IO.Path.Combine(My.Application.Info.DirectoryPath, BddCst.FilePluginName), BddCst.NamespacePluginName, BddCst.PrintGridProcName, {Me.Handle, stPluginData, stPluginName, DirectCast(Me.Panel2.Controls(0), AdvancedDataGridView.TreeGridView).Columns, PrintingProfiles_GetItemChecked(Me.TSS_btExtend)})
            End If

        Catch ex As Exception
            GesFineBdd.BddMod.oMsg.ShowDialog(ex.Message & System.Environment.NewLine & ex.StackTrace, STR_PluginNameSecurityGain, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub 'PrintSendExcel

    Private Sub PageSetup_Click(ByVal sender As Object, ByVal e As EventArgs)
        Try
            ' Page setup is handed to oPrintGrid.
            oPrintGrid.PageSetup()
        Catch ex As Exception
            GesFineBdd.BddMod.oMsg.ShowDialog(ex.Message & System.Environment.NewLine & ex.StackTrace, STR_PluginNameSecurityGain, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub 'PageSetup_Click

End Class 'Partial F_SG
