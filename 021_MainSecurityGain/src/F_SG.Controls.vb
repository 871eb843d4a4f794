Partial Public Class F_SG

    ' The controls that InitializeComponent (F_SG.InitializeComponent.Designer.vb) creates.
    Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider
    ''' <summary>
    ''' Because these are declared WithEvents, Handles clauses can attach to them, and assigning a
    ''' new control to one of these fields moves those handlers to the new instance.
    ''' </summary>
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents spl As System.Windows.Forms.SplitContainer
    Friend WithEvents chkForceMigration As System.Windows.Forms.CheckBox
    Friend WithEvents chkComputeMissing As System.Windows.Forms.CheckBox
    Friend WithEvents chkMigrateLost As System.Windows.Forms.CheckBox
    Friend WithEvents tpick As GesFineClass.BufferedDateTimePicker
    Friend WithEvents d_Cmb_Month As System.Windows.Forms.ComboBox
    Friend WithEvents Tpick2 As GesFineClass.BufferedDateTimePicker
    Friend WithEvents d_Cmb_Month2 As System.Windows.Forms.ComboBox
    Friend WithEvents lblperiod As System.Windows.Forms.Label
    Friend WithEvents lblDate2 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Chart As ZedGraph.ZedGraphControl
    Friend WithEvents TSMain As System.Windows.Forms.ToolStrip
    Friend WithEvents TSS_btMenu As System.Windows.Forms.ToolStripButton
    Friend WithEvents TSS_btZoom As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents TSSmenu_ZoomOUT As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSSmenu_ZoomIN As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSS_btExtend As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents Tssmenu_extend_SGNat As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Tssmenu_extend_SGLeak As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Tssmenu_extend_SGSettling As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Tssmenu_extend_SGIR104 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSmenu_extend_Txt As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents TS_cbList As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents LblBU As System.Windows.Forms.ToolStripLabel
    Friend WithEvents TS_bt_Delta_Graph As System.Windows.Forms.ToolStripButton
    Friend WithEvents TS_bt_Zoom_XAxis_on_Variation As System.Windows.Forms.ToolStripButton
    Friend WithEvents TS_bt_Separator_min_max As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TS_bt_Horizontal_Zoom As System.Windows.Forms.ToolStripButton
    Friend WithEvents TS_bt_Zoom_Max As System.Windows.Forms.ToolStripButton
    Friend WithEvents TS_cb_Min As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents TS_Lbl_Min As System.Windows.Forms.ToolStripLabel
    Friend WithEvents ms_SeparatorExtent As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TS_Bt_ExtendOff As System.Windows.Forms.ToolStripButton
    Friend WithEvents TS_Lbl_Max As System.Windows.Forms.ToolStripLabel
    Friend WithEvents TS_cbExtend As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents TS_bt_Inflation_Correction As System.Windows.Forms.ToolStripLabel
    Friend WithEvents TS_cbInflation As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents TS_Lbl_inflation As System.Windows.Forms.ToolStripLabel
    Friend WithEvents CMenu_ChartDate As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mrcc_Reset As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSSmenu_CloneDelta_Pin As System.Windows.Forms.ToolStripMenuItem

    ' The controls the code names that the designer does not create (options of the gain curve and grid, history
    ' and filter controls): made here, not placed on the form.
    Friend BtnCurveAccumulate As New ToolStripButton
    ''' <summary>
    ''' Each of these is created when the form is constructed, so it is never Nothing. Because none
    ''' is added to a Controls collection, it keeps the state the code gives it and is never shown.
    ''' </summary>
    Friend BtnRefreshGraph As New ToolStripButton
    Friend GraphScaleAuto As New ToolStripButton
    Friend HistoryForward As New ToolStripButton
    Friend HistoryDelete As New ToolStripButton
    Friend Index_Add_Del As New ToolStripButton
    Friend SG_Date_Add As New ToolStripButton
    Friend BtnExportExcel As New ToolStripButton
    Friend ListShareHistoryBack As New ToolStripButton
    Friend ListShareHistoryForward As New ToolStripButton
    Friend RefreshDataInToolStrip As New ToolStripButton
    Friend ShowListForBuy As New ToolStripButton
    Friend ShowListForSell As New ToolStripButton
    Friend BtnRefreshGraphAll As New ToolStripDropDownButton
    Friend HistoryBack As New ToolStripDropDownButton
    Friend MenuIconCommentSelect As New ToolStripMenuItem
    Friend ComboBoxEx_ConvSourceReportingCurrency As New ComboBox
    Friend ComboBoxEx_PriceSource As New ComboBox
    Friend oCbodOperator1 As New ComboBox
    Friend oCbodOperator2 As New ComboBox
    Friend oCbodOperator3 As New ComboBox
    Friend oCbodOperator4 As New ComboBox
    Friend cb_Calendar As New ComboBox
    Friend cb_Ratio As New ComboBox
    Friend cb_TypeGain As New ComboBox
    Friend cb_PeriodPreviousData As New ComboBox
    Friend cb_Commission As New CheckBox
    Friend cb_CostAvgUnitary As New CheckBox
    Friend PnlOption As New Panel
    Friend txt_Graph_VentilExclude As New TextBox
    Friend LabelX_MessageNoChecked As New Label
    Friend LblCurveAccumulate As New Label
    Friend Lbl_SG_20180215_DateMax As New Label
    Friend Lbl_SG_20180215_DateMax_Title As New Label
    Friend Lbl_SG_20180215_DateMin As New Label
    Friend Lbl_SG_20180215_DateMin_Title As New Label
    Friend Lbl_SG_20180215_Total As New Label
    Friend Lbl_SG_20180215_Over_Total As New Label
    Friend Lbl_SG_Title As New Label
    Friend oTableLayoutPanel1 As New TableLayoutPanel
    Friend oTableLayoutPanel2 As New TableLayoutPanel
    Friend oTableLayoutPanel3 As New TableLayoutPanel
    Friend oTableLayoutPanel5 As New TableLayoutPanel
    Friend oTableLayoutPanel6 As New TableLayoutPanel
    Friend oTableLayoutPanelSum As New TableLayoutPanel

    ''' <summary>The colour given to each security's curve (key: its id), kept between two drawings of the curve.</summary>
    Private slColorSecurity As New SortedList
    ''' <summary>
    ''' One generator is kept for the life of the form, so successive values come from a single
    ''' sequence rather than from a new instance each time.
    ''' </summary>
    Private oRandomColorSecurity As New Random

    ''' <summary>The tooltip of a point of the gain curve: the curve, the value and the date.</summary>
    Private Function ZGC_SG_PointValueEvent(ByVal sender As ZedGraph.ZedGraphControl, ByVal oPane As ZedGraph.GraphPane, ByVal oCurve As ZedGraph.CurveItem, ByVal iPoint As Integer) As String
        ' The signature fits ZedGraph's point-value event. X is stored as an OLE Automation date
        ' and turned back into a date here, and Y is converted to Decimal to be formatted with two
        ' decimals.
        Return oCurve.Label.Text & BddMod.SpaceEx(2) & BddMod.FormatNumber_Transaction(CDec(oCurve(iPoint).Y), 2, 2, True, False) & BddMod.SpaceEx(2) & Date.FromOADate(oCurve(iPoint).X).ToShortDateString
    End Function


    ''' <summary>
    ''' The values of the gain curve between dDateMin and dDateMax (the total of the securities stSecurity when bTotal, else
    ''' the security stSecurity; ids joined by commas, empty: all) of the accounts stAccountIds (empty: all): a point
    ''' (arValues, OLE dates) at dDateMin, at each day in between with a transaction or a price, and at dDateMax; its gain
    ''' (arPerf) the sum of the gains (Get_TSBalanceOrGain) of the security transactions made by then, at their prices of
    ''' that day, rounded to iRound; their range, first and last gains, and the net amount paid at dDateMax.
    ''' </summary>
    Private Sub LoadValueModGainDefaut(ByVal eRefreshType As BddMod.RefreshType, ByVal iRound As Integer, ByVal iCalId As Integer, ByVal stAccountIds As String, ByVal bTotal As Boolean,
                                       ByVal stSecurity As String, ByVal stCurrency As String, ByVal dDateMin As Date, ByVal dDateMax As Date, ByRef dbPerfMin As Double, ByRef dbPerfMax As Double,
                                       ByRef dbPerfBegin As Double, ByRef dbPerfEnd As Double, ByRef arValues As Double(), ByRef arPerf As Double(), ByRef dcTotalCostAvgStock As Decimal)
        ' The same table name is used first for the transactions and then for each price query.
        ' Each use removes the table before the next load, so only one table by this name is in
        ' the data set at a time.
        Const stTable As String = "SG_GainTransactions"
        ' This fills oDataSetMain with the table stTable, which the next line reads.
        BddMod.SecurityTSLoad(iCalId, iRound, eRefreshType, stTable, Nothing, 0, False, stAccountIds, False, stSecurity, dDateMax, True, stCurrency, False)
        ' The rows are taken before the table is removed. They stay readable because they belong
        ' to the DataTable object, which survives its removal from the set. Removing it frees the
        ' name for the price queries below.
        Dim aoRows() As DataRow = BddMod.oDataSetMain.Tables(stTable).Select()
        BddMod.oDataSetMain.Tables.Remove(stTable)
        ' Each transaction's detachment day becomes a candidate point. Price days are appended to
        ' the same list, and duplicates are merged later by the SortedSet.
        Dim oDays As New List(Of String)(aoRows.Select(Function(oRow) oRow("DateDetachment").ToString))
        ' Distinct makes a security with many transactions cost only one price query.
        For Each iIdSecurity As Integer In aoRows.Select(Function(oRow) CInt(oRow("IdSecurityStock"))).Distinct
            Dim oParameters As New ParametersSQL
            oParameters.Add("@id", iIdSecurity, DbType.Int32)
            ' Only the date part of dDateMax bounds the prices. There is no lower bound here,
            ' because days up to dDateMin are dropped in memory below.
            oParameters.Add("@max", BddMod.FormatDate_DateToBdd(dDateMax.Date))
            ' The query is parameterized, so the id and date are not spliced into the SQL text.
            BddMod.LoadTableBddInTableDts(stTable, "SELECT Date FROM SecurityPrice WHERE IdSecurity = @id AND Date <= @max", BddMod.oConnection, BddMod.oDataSetMain, oParameters)
            oDays.AddRange(BddMod.oDataSetMain.Tables(stTable).Rows.Cast(Of DataRow).Select(Function(oRow) oRow("Date").ToString))
            BddMod.oDataSetMain.Tables.Remove(stTable)
        Next
        ' Only days strictly after dDateMin are kept, and the initializer then adds dDateMin and
        ' dDateMax. The set sorts the days and drops repeats. Example: with dDateMin Jan 1,
        ' dDateMax Jan 31 and days Dec 30, Jan 1, Jan 5, Jan 5, the result is Jan 1, Jan 5, Jan
        ' 31. The filter has no upper bound, so a transaction day after dDateMax would also stay.
        Dim oDates As New SortedSet(Of Date)(oDays.Select(Function(stDay) BddMod.FormatDate_BddToDate(stDay).Date).Where(Function(dDay) dDay > dDateMin.Date)) From {dDateMin.Date, dDateMax.Date}
        ' arValues and arPerf are built from the same ordered set, so index i of each refers to
        ' the same day.
        arValues = oDates.Select(Function(dDay) dDay.ToOADate).ToArray
        ' For each day, the gain of every loaded transaction is computed at that day and summed.
        ' The work is rows times days calls.
        arPerf = oDates.Select(Function(dDay) CDbl(aoRows.Sum(Function(oRow) BddMod.Get_TSBalanceOrGain(True, oRow, dDay, 1D, 1D, iRound)))).ToArray
        ' The set always holds dDateMin, so arPerf has at least one element and Min, Max and the
        ' indexing cannot meet an empty array. When dDateMin and dDateMax share a date there is a
        ' single point, and the begin and end gains are equal.
        dbPerfMin = arPerf.Min : dbPerfMax = arPerf.Max : dbPerfBegin = arPerf(0) : dbPerfEnd = arPerf(arPerf.Length - 1)
        ' The sum covers every loaded row, whatever its date, and is negated. Example: amounts
        ' -1000 and +400 give 600.
        dcTotalCostAvgStock = -aoRows.Sum(Function(oRow) CDec(oRow("Amount")))
    End Sub

End Class
