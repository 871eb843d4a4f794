' Handles the budget report graph's option controls, context menu, tooltips, pane layout and
' cursor. The period, balance, end-of-month and account-scope controls are encoded by
' Get_GraphCriteria into one SP-separated string, which each change handler saves under
' Xml_BRGraphCriteria. The handler then flags the graph modules that need rebuilding and calls
' Update_BR. The context menu adds Account and Currency items whose click handlers toggle XML
' boolean keys. Tooltip and date text are built from the curve label, the point value and
' whichever display options are checked.
Imports System.Globalization
Imports GesFineBdd
Imports GesFineBdd.BddMod

Partial Public Class F_BR
    Inherits System.Windows.Forms.Form

#Region "Method: Graph"

    ''' <summary>
    ''' Builds an extra SQL clause restricting PerID to the parties whose REF matches the filter
    ''' text. The ByRef e_stCriteria receives the bare criterion without the leading " AND ". When
    ''' the filter text is empty, the function returns an empty string and leaves e_stCriteria
    ''' untouched. On an exception it shows the error and returns an empty string.
    ''' </summary>
    Private Function Get_Criteria_Where(ByRef e_stCriteria As String) As String

        Try

            If txt_FilterPartyName.Text <> String.Empty Then

                ' The filter text is escaped for LIKE first and for quoting second, then wrapped
                ' in single quotes. No wildcards are added here, so the match pattern is whatever
                ' those helpers produce from the typed text.
                Dim adr_Select As DataRow() = oDataSetMain.Tables(DbTableName.A_PARTY).Select(DbCol.REF & " LIKE '" & BddMod.SQLQuoteSecure(BddMod.SQLLikeSecure(txt_FilterPartyName.Text)) & "'")
                If adr_Select.Length > 0 Then
                    e_stCriteria = Get_SQLWhereFromDataRow(BddMod.DbCol.PerID, adr_Select, False)
                    Return " AND " & e_stCriteria & " "
                Else
                    e_stCriteria = String.Empty
                    ' When no party matches, the function still returns a clause, on PerID = -1,
                    ' instead of an empty string. An empty string would mean no filter at all, as
                    ' in the branch below.
                    Return " AND (" & DbCol.PerID & " = -1)"
                End If
            Else
                Return String.Empty
            End If
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, BRTheme.LibError, MessageBoxButtons.OK, MessageBoxIcon.None)
            Return String.Empty

        End Try

    End Function

    ''' <summary>
    ''' Returns four SP-separated fields: the period group type, the balance flag, the end-of-month
    ''' flag, and 0 for all accounts or 1 for summary. If no period radio is checked, eDateFormat
    ''' keeps the enum's default value. If several were checked, the later test wins, so Month beats
    ''' Quarter and Day. On an error it returns a fixed fallback string.
    ''' </summary>
    Public Function Get_GraphCriteria() As String

        Dim eDateFormat As BudgetGroupType
        Dim eIsCheck As Integer

        Try
            If rb_DailyDisplay.Checked Then eDateFormat = BudgetGroupType.Day
            If rb_QuaterDisplay.Checked Then eDateFormat = BudgetGroupType.Quarter
            If rb_MonthDisplay.Checked Then eDateFormat = BudgetGroupType.Month

            eIsCheck = 0
            If rb_AllAccount.Checked Then eIsCheck = 0
            ' Summary is the only case that yields 1, so an unchecked pair of scope radios still
            ' encodes as all accounts.
            If rb_Summary.Checked Then eIsCheck = 1

            Return eDateFormat & SP & Get_BoolToSQL(cb_ShowBalance.Checked) & SP & Get_BoolToSQL(cb_ShowEndOfMonth.Checked) & SP & eIsCheck

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, BRTheme.LibError, MessageBoxButtons.OK, MessageBoxIcon.None)
            Return "5 0 0 0"

        End Try

    End Function

    ''' <summary>
    ''' CheckedChanged fires both for the radio being cleared and for the one being set. Testing
    ''' Checked means one switch saves and refreshes once, not twice. Nothing runs before the form's
    ''' handle exists or while BPVariable.bGlobalInProgress is set. A period change flags both the
    ''' Per and CatPer graph modules.
    ''' </summary>
    Private Sub rb_DailyDisplay_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If Me.IsHandleCreated AndAlso Not BPVariable.bGlobalInProgress Then
            If rb_DailyDisplay.Checked Then
                SetXml_KeyValue(Xml_BRGraphCriteria, Get_GraphCriteria, BRTheme.LibError)
                BRSetting.bNeedUpdateModBRGraphPer = True
                BRSetting.bNeedUpdateModBRGraphCatPer = True
                Update_BR(RefreshType.All)
            End If
        End If
    End Sub

    Private Sub rb_MonthDisplay_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If Me.IsHandleCreated AndAlso Not BPVariable.bGlobalInProgress Then
            If rb_MonthDisplay.Checked Then
                SetXml_KeyValue(Xml_BRGraphCriteria, Get_GraphCriteria, BRTheme.LibError)
                BRSetting.bNeedUpdateModBRGraphPer = True
                BRSetting.bNeedUpdateModBRGraphCatPer = True
                Update_BR(RefreshType.All)
            End If
        End If
    End Sub

    Private Sub rb_QuaterDisplay_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If Me.IsHandleCreated AndAlso Not BPVariable.bGlobalInProgress Then
            If rb_QuaterDisplay.Checked Then
                SetXml_KeyValue(Xml_BRGraphCriteria, Get_GraphCriteria, BRTheme.LibError)
                BRSetting.bNeedUpdateModBRGraphPer = True
                BRSetting.bNeedUpdateModBRGraphCatPer = True
                Update_BR(RefreshType.All)
            End If
        End If
    End Sub

    ''' <summary>
    ''' A check box has no Checked test because both states change the criteria. Only the Per graph
    ''' module is flagged here, not CatPer.
    ''' </summary>
    Private Sub cb_ShowBalance_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If Me.IsHandleCreated AndAlso Not BPVariable.bGlobalInProgress Then
            SetXml_KeyValue(Xml_BRGraphCriteria, Get_GraphCriteria, BRTheme.LibError)
            BRSetting.bNeedUpdateModBRGraphPer = True
            Update_BR(RefreshType.All)
        End If
    End Sub

    Private Sub cb_ShowEndOfMonth_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If Me.IsHandleCreated AndAlso Not BPVariable.bGlobalInProgress Then
            SetXml_KeyValue(Xml_BRGraphCriteria, Get_GraphCriteria, BRTheme.LibError)
            BRSetting.bNeedUpdateModBRGraphPer = True
            Update_BR(RefreshType.All)
        End If
    End Sub

    ''' <summary>
    ''' An account-scope change flags only the CatPer graph module, since this field only affects
    ''' that graph.
    ''' </summary>
    Private Sub rb_AllAccount_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If Me.IsHandleCreated AndAlso Not BPVariable.bGlobalInProgress Then
            If rb_AllAccount.Checked Then
                SetXml_KeyValue(Xml_BRGraphCriteria, Get_GraphCriteria, BRTheme.LibError)
                BRSetting.bNeedUpdateModBRGraphCatPer = True
                Update_BR(RefreshType.All)
            End If
        End If
    End Sub

    Private Sub rb_Summary_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If Me.IsHandleCreated AndAlso Not BPVariable.bGlobalInProgress Then
            If rb_Summary.Checked Then
                SetXml_KeyValue(Xml_BRGraphCriteria, Get_GraphCriteria, BRTheme.LibError)
                BRSetting.bNeedUpdateModBRGraphCatPer = True
                Update_BR(RefreshType.All)
            End If
        End If
    End Sub


    ''' <summary>
    ''' Extends the ZedGraph context menu built by BddMod.Graph_ContextMenu. Any exception raised
    ''' while inserting items or attaching handlers is shown in the error dialog, and the menu is
    ''' left as far as it got.
    ''' </summary>
    Private Sub graph_ContextMenu(ByVal sender As ZedGraph.ZedGraphControl, ByVal menuStrip As ContextMenuStrip, ByVal mousePt As Point, ByVal objState As ZedGraph.ZedGraphControl.ContextMenuObjectState)

        Try
            Dim obj As ToolStripItem

            ' Add required menu item to the Context Menu
            BddMod.Graph_ContextMenu(menuStrip, oIcon.ImageList_graphmenu, BRTheme.LibError)

            'Add the Account Name as a menu header
            Dim mnu_item_group As New ToolStripMenuItem
            mnu_item_group.Name = "Account"
            mnu_item_group.Text = oRM.GetString("L_BR_Account")
            ' The Account item's check mark follows BRSetting.EnableMultiAccount, while its click
            ' handler toggles the Xml_BRGraphMultiAccount key.
            If BRSetting.EnableMultiAccount Then
                mnu_item_group.Image = oIcon.ImageList_generic.Images("ImgSelect32")
                mnu_item_group.CheckState = CheckState.Checked
            Else
                mnu_item_group.Image = Nothing
                mnu_item_group.CheckState = CheckState.Unchecked
            End If
            menuStrip.Items.Insert(0, mnu_item_group)

            'Add the currency item
            Dim mnu_item_CrossRate As New ToolStripMenuItem
            mnu_item_CrossRate.Name = "CrossRate"
            mnu_item_CrossRate.Text = oRM.GetString("L_BR_Currency")
            If GetXml_KeyBoolean(XmlDocReference, Xml_BRGraphCrossRate2, BRTheme.LibError) Then
                mnu_item_CrossRate.Image = oIcon.ImageList_generic.Images("ImgSelect32")
                mnu_item_CrossRate.CheckState = CheckState.Checked
            Else
                mnu_item_CrossRate.Image = Nothing
                mnu_item_CrossRate.CheckState = CheckState.Unchecked
            End If
            ' Index 7 is counted after Account has been inserted at 0. If the collection is too
            ' short, Insert throws and the Catch reports it.
            menuStrip.Items.Insert(7, mnu_item_CrossRate)

            obj = menuStrip.Items.Item("CrossRate")
            ' The click handler is attached only while the percent display is checked. Otherwise
            ' the item still shows its state, but clicking it does nothing here.
            If cb_ShowPercent.CheckState = CheckState.Checked Then
                AddHandler obj.Click, AddressOf graph_ShowCrossCurrencyMenuClick
            End If

            ' The currency item stays in the collection but is hidden whenever the detail or
            ' committed display is on.
            If cb_ShowDetail.CheckState = CheckState.Checked OrElse cb_ShowCommitted.CheckState = CheckState.Checked Then
                obj.Visible = False
            End If

            'Others section
            '----------------------
            obj = menuStrip.Items.Item("Account")
            AddHandler obj.Click, AddressOf graph_ShowMultiAccountMenuClick

            ' "Minimum" must be an item created by BddMod.Graph_ContextMenu. If it is absent, Item
            ' returns Nothing, the AddHandler throws, and the Catch reports it.
            obj = menuStrip.Items.Item("Minimum")
            AddHandler obj.Click, AddressOf graph_AutoScaleMenuClick

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, BRTheme.LibError, MessageBoxButtons.OK, MessageBoxIcon.None)

        End Try

    End Sub

    ''' <summary>
    ''' Only flips the stored key. Nothing is redrawn or refreshed here.
    ''' </summary>
    Private Sub graph_ShowMultiAccountMenuClick(ByVal sender As Object, ByVal e As EventArgs)
        If GetXml_KeyBoolean(XmlDocReference, Xml_BRGraphMultiAccount, BRTheme.LibError) Then
            SetXml_KeyValue(Xml_BRGraphMultiAccount, False, BRTheme.LibError)
        Else
            SetXml_KeyValue(Xml_BRGraphMultiAccount, True, BRTheme.LibError)
        End If
    End Sub

    ''' <summary>
    ''' Toggles the cross-rate key and rebuilds the bar labels to match. All graph objects,
    ''' including existing bar labels, are cleared first, so turning the option off leaves the bars
    ''' unlabelled.
    ''' </summary>
    Private Sub graph_ShowCrossCurrencyMenuClick(ByVal sender As Object, ByVal e As EventArgs)

        Try

            Graph_BR.GraphPane.GraphObjList.Clear()
            Graph_BR.GraphPane.AxisChange()


            If GetXml_KeyBoolean(XmlDocReference, Xml_BRGraphCrossRate2, BRTheme.LibError) Then
                SetXml_KeyValue(Xml_BRGraphCrossRate2, False, BRTheme.LibError)
            Else
                SetXml_KeyValue(Xml_BRGraphCrossRate2, True, BRTheme.LibError)
                If cb_ShowPercent.CheckState = CheckState.Checked Then
                    ' Labels use the "N0" format, which shows whole numbers with group separators.
                    ' They are drawn in the main font family at two units below its Height, and
                    ' only while the percent display is checked.
                    ZedGraph.BarItem.CreateBarLabels(Graph_BR.GraphPane, False, "N0", oFontMain.FontFamily.Name, oFontMain.Height - 2, GesFineColor.ColorText, False, False, False)
                End If

            End If
            ' Forces a repaint so the cleared or recreated labels appear immediately.
            Graph_BR.Invalidate()

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, BRTheme.LibError, MessageBoxButtons.OK, MessageBoxIcon.None)

        End Try

    End Sub

    ''' <summary>
    ''' Resets the zoom, then reloads the plugin tables in Multi mode before refreshing their data,
    ''' in that order.
    ''' </summary>
    Private Sub graph_AutoScaleMenuClick(ByVal sender As Object, ByVal e As EventArgs)
        Reset_GraphZoom()
        Update_PluginTables(BRTheme.LibError, False, MultiOrSingleMode.Multi)
        Update_PluginData(RefreshType.All, String.Empty)
    End Sub

    ''' <summary>
    ''' Builds the tooltip for point iPt of a curve. The three display options are tested in order:
    ''' percent, committed, detail. Each later match overwrites stResult, so detail wins over
    ''' committed and committed wins over percent. With none checked, the result is empty.
    ''' </summary>
    Private Function Get_TooltipTextPerD(ByVal sender As ZedGraph.ZedGraphControl, ByVal pane As ZedGraph.GraphPane, ByVal curve As ZedGraph.CurveItem, ByVal iPt As Integer) As String

        Try
            Dim pt As ZedGraph.PointPair
            pt = curve(iPt)

            Dim stResult As String = String.Empty
            Dim sTextDate As String
            Dim sTextText As String
            If cb_ShowPercent.CheckState = CheckState.Checked Then
                sTextDate = Get_TooltipTextDate(pt.X)
                sTextText = String.Empty
                ' Curve labels hold resource keys, which are translated through oRM. Any label not
                ' listed here gets no prefix in percent mode. The BudgetTitle1 prefix ends with "
                ' - ", placed just before the formatted number.
                Select Case curve.Label.Text
                    Case "L_BR_BudgetTitle1"
                        sTextText = oRM.GetString("L_BR_BudgetTitle1") & SpaceEx(1) & ":" & SpaceEx(1) & " - "
                    Case "L_BR_BudgetTitle2"
                        sTextText = oRM.GetString("L_BR_BudgetTitle2") & SpaceEx(1) & ":" & SpaceEx(1)
                    Case "L_BR_BudgetTitle6"
                        sTextText = oRM.GetString("L_BR_BudgetTitle6") & SpaceEx(1) & ":" & SpaceEx(1)
                    Case "L_BR_SummaryManual"
                        sTextText = oRM.GetString("L_BR_SummaryManual") & SpaceEx(1) & ":" & SpaceEx(1)
                End Select
                ' The cast requires Graph_BR.Tag to be a GraphTag. Otherwise it throws and the
                ' tooltip is empty.
                stResult = sTextText & FormatNumber_Transaction(pt.Y, BRSetting.A_NbDecimalMax, BRSetting.A_NbDecimalDisplay, True, False) & SpaceEx(1) & CType(Graph_BR.Tag, GraphTag).stCurrency & SpaceEx(1) & oRM.GetString("L_BR_Date") & SpaceEx(1) & sTextDate
            End If

            If cb_ShowCommitted.CheckState = CheckState.Checked Then
                Dim sTextEndOfMonthDate As String = Get_TooltipTextDate(pt.X)
                Dim sTextEndOfMonthText As String = String.Empty

                Select Case curve.Label.Text
                    Case "L_BR_EndOfMonth"
                        sTextEndOfMonthText = oRM.GetString("L_BR_EndOfMonth") & SpaceEx(1) & oRM.GetString("L_BR_BudgetTitle2") & SpaceEx(1) & ":" & SpaceEx(1)
                    Case "L_BR_CommittedAmount"
                        sTextEndOfMonthText = oRM.GetString("L_BR_EndOfMonth") & SpaceEx(1) & oRM.GetString("L_BR_BudgetTitle1") & SpaceEx(1) & ":" & SpaceEx(1)
                    ' Unlisted curves in committed mode show their raw label text as the prefix.
                    Case Else
                        sTextEndOfMonthText = curve.Label.Text & SpaceEx(1) & ":" & SpaceEx(1)
                End Select

                stResult = sTextEndOfMonthText & FormatNumber_Transaction(pt.Y, BRSetting.A_NbDecimalMax, BRSetting.A_NbDecimalDisplay, True, False) & SpaceEx(1) & CType(Graph_BR.Tag, GraphTag).stCurrency & SpaceEx(1) & oRM.GetString("L_BR_Date") & SpaceEx(1) & sTextEndOfMonthDate
            End If

            ' Detail mode shows the label, the value and the currency only, with no date.
            If cb_ShowDetail.CheckState = CheckState.Checked Then
                stResult = curve.Label.Text & SpaceEx(1) & ":" & SpaceEx(1) & FormatNumber_Transaction(pt.Y, BRSetting.A_NbDecimalMax, BRSetting.A_NbDecimalDisplay, True, False) & SpaceEx(1) & CType(Graph_BR.Tag, GraphTag).stCurrency
            End If

            Return stResult

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, BRTheme.LibError, MessageBoxButtons.OK, MessageBoxIcon.None)
            Return String.Empty
        End Try

    End Function

    ''' <summary>
    ''' Converts a point's X value, treated as an OLE Automation date, into text for the checked
    ''' period. Daily and monthly both use the culture's YearMonthPattern, so both show only month
    ''' and year. If no period is checked, the result is empty. An X outside the OLE date range
    ''' throws, and the method returns an empty string.
    ''' </summary>
    Private Function Get_TooltipTextDate(ByVal dDate As Decimal) As String

        Try
            Dim stResult As String = String.Empty
            If rb_DailyDisplay.Checked Then
                stResult = Date.FromOADate(dDate).ToString(CultureInfo.CurrentCulture.DateTimeFormat.YearMonthPattern)
            End If

            If rb_QuaterDisplay.Checked Then
                ' Quarter number = floor((month - 1) / 3) + 1. For example, August gives floor(7 /
                ' 3) + 1 = 3, so the text is the quarter label, "3", " - " and the year.
                stResult = oRM.GetString("L_BR_QuarterTitle") & CStr(Math.Floor((Date.FromOADate(dDate).Month - 1) / 3) + 1) & " - " & Date.FromOADate(dDate).Year.ToString
            End If

            If rb_MonthDisplay.Checked Then
                stResult = Date.FromOADate(dDate).ToString(CultureInfo.CurrentCulture.DateTimeFormat.YearMonthPattern)
            End If

            Return stResult

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, BRTheme.LibError, MessageBoxButtons.OK, MessageBoxIcon.None)
            Return String.Empty
        End Try

    End Function

    ''' <summary>
    ''' Lays out the panes only when the graph sits at least three ParentForm levels deep. A single
    ''' pane fills the control less a 1-pixel margin. Two panes, looked up by title, split the
    ''' height in half.
    ''' </summary>
    Private Sub graph_Resize(ByVal sender As Object, ByVal e As EventArgs)

        Try
            If Graph_BR.ParentForm IsNot Nothing AndAlso Graph_BR.ParentForm.ParentForm IsNot Nothing AndAlso Graph_BR.ParentForm.ParentForm.ParentForm IsNot Nothing Then
                If Graph_BR.MasterPane.PaneList.Count = 1 Then
                    Dim g As ZedGraph.GraphPane = Graph_BR.MasterPane.PaneList(0)
                    g.Rect = New Rectangle(1, 1, Graph_BR.Width - 2, Graph_BR.Height - 2)
                End If

                If Graph_BR.MasterPane.PaneList.Count = 2 Then
                    ' When the simple-layout key is true, the BudgetTitle1 pane goes on top and
                    ' the balance pane below. Otherwise the order is reversed.
                    If GetXml_KeyBoolean(XmlDocReference, Xml_BRGraphSimpleLayout, "L_BR_BudgetTitle2") Then
                        Dim gNormal As ZedGraph.GraphPane = Graph_BR.MasterPane.PaneList("L_BR_BudgetTitle1")
                        ' Height / 2 is a Double, and CType rounds it to the nearest even integer.
                        ' For a height of 301, 150.5 becomes 150, so the top pane starts at y = 1
                        ' with height 149 and the bottom pane starts at y = 150 with height 148.
                        gNormal.Rect = New Rectangle(1, 1, Graph_BR.Width - 2, CType(Graph_BR.Height / 2, Integer) - 1)

                        Dim gBalance As ZedGraph.GraphPane = Graph_BR.MasterPane.PaneList("L_BR_BudgetTitle2")
                        gBalance.Rect = New Rectangle(1, CType(Graph_BR.Height / 2, Integer), Graph_BR.Width - 2, CType(Graph_BR.Height / 2, Integer) - 2)
                    Else
                        Dim gBalance As ZedGraph.GraphPane = Graph_BR.MasterPane.PaneList("L_BR_BudgetTitle2")
                        gBalance.Rect = New Rectangle(1, 1, Graph_BR.Width - 2, CType(Graph_BR.Height / 2, Integer) - 1)

                        Dim gNormal As ZedGraph.GraphPane = Graph_BR.MasterPane.PaneList("L_BR_BudgetTitle1")
                        gNormal.Rect = New Rectangle(1, CType(Graph_BR.Height / 2, Integer), Graph_BR.Width - 2, CType(Graph_BR.Height / 2, Integer) - 2)
                    End If
                End If

            End If

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, BRTheme.LibError, MessageBoxButtons.OK, MessageBoxIcon.None)

        End Try

    End Sub

    ''' <summary>
    ''' The filter panel is hidden only when balance, end-of-month and percent are all true and the
    ''' filter text is empty. In every other case it is shown.
    ''' </summary>
    Private Sub graph_ShowPercInDetail(ByVal bDisplayBalance As Boolean, ByVal bDisplayEOM As Boolean, ByVal bDisplayPerc As Boolean)
        Try
            If bDisplayBalance AndAlso bDisplayEOM AndAlso bDisplayPerc Then
                If txt_FilterPartyName.Text = String.Empty Then
                    pnl_Filter.Visible = False
                Else
                    pnl_Filter.Visible = True
                End If
            Else
                pnl_Filter.Visible = True
            End If

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, BRTheme.LibError, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Shows a hand cursor over any bar except the one labelled L_BR_BudgetTitle6, and a cross
    ''' cursor elsewhere inside a pane. Outside every pane, the cursor is left unchanged.
    ''' </summary>
    Private Sub zgwBR_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)

        Try
            If e IsNot Nothing Then

                Dim mousePt As New PointF(e.X, e.Y)
                Dim pane As ZedGraph.GraphPane = Graph_BR.MasterPane.FindPane(mousePt)

                If pane IsNot Nothing Then
                    ' Point is in a pane
                    Dim nearestObj As Object = Nothing
                    Dim iPt As Integer = 0
                    If Graph_FindNearestObject(Graph_BR, pane, mousePt, nearestObj, iPt) Then
                        ' Point is near a curve
                        If TypeOf nearestObj Is ZedGraph.BarItem AndAlso DirectCast(nearestObj, ZedGraph.BarItem).Label.Text <> "L_BR_BudgetTitle6" Then
                            Graph_BR.Cursor = Cursors.Hand
                        Else
                            Graph_BR.Cursor = Cursors.Cross
                        End If
                    Else
                        Graph_BR.Cursor = Cursors.Cross
                    End If
                End If

            End If

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, BRTheme.LibError, MessageBoxButtons.OK, MessageBoxIcon.None)

        End Try

    End Sub

#End Region

End Class
