' Wires the form's controls to their event handlers, then fills the form's visible texts and
' option lists in the current language. Handler_F_SG subscribes handlers to the toolbar buttons,
' menu items, combo boxes, date pickers, check boxes and the ZedGraph chart, but only while the
' form's window handle does not yet exist. Translate_F_SG sets each caption and tooltip from
' oRM.GetString. It fills the price, data gain, grouping, gain grouping and date selectors from
' integer settings read from XmlDocReference under STR_PluginNameSecurityGain. It signals failure
' by returning False, while the wiring routine shows a message instead.
Imports GesFineClass.UIModule
Imports GesFineClass.FileModule
Imports GesFineClass.DatabaseModule
Imports GesFineClass.RGFModule
Imports GesFineClass.TreeModule
Imports GesFineClass.MBoxModule
Imports GesFineClass.AppModule
Imports GesFineClass.ThreadModule
Imports GesFineClass.ImportModule
Imports GesFineClass.MySQLiteModule
Imports GesFineClass.GFC
Imports GesFineClass.AnalysisModule
Imports GesFineClass.StatModule
Imports GesFineClass.GraModule

Imports GesFineBdd.BddMod
Imports GesFineBdd.Module_Title
Imports GesFineBdd.GesFine.Modules.Module_MessageBoxText
Imports GesFineBdd.Module_Subtitle

Imports GesFineMsg.MsgMod
Imports GesFineIcon.IconMod
Imports Microsoft.VisualBasic.FileIO.FileSystem
Imports System.Text
Imports ZedGraph
Imports System.Drawing.Drawing2D

Partial Public Class F_SG
    Inherits System.Windows.Forms.Form

#Region " Declarations Windows - SG - declarations de l'UI (User Interface) "
    ' A third set of names for the designer's controls (F_SG.InitializeComponent.Designer.vb creates them under the names of F_SG.Controls.vb): kept out of the build.
#If False Then

    ''' <summary>
    ''' None of these names are used below: the handler wiring and the translation refer to other
    ''' fields such as TS_bt_Delta_Graph and Tpick2, so edits in this block do not change the form.
    ''' </summary>
    Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer

    Friend WithEvents ChB_Both As System.Windows.Forms.CheckBox
    Friend WithEvents DTP_End As GesFineClass.BufferedDateTimePicker
    Friend WithEvents CB_DateMax As System.Windows.Forms.ComboBox
    Friend WithEvents DTP_Start As GesFineClass.BufferedDateTimePicker
    Friend WithEvents CB_DateMin As System.Windows.Forms.ComboBox
    Friend WithEvents L_DateEnd As System.Windows.Forms.Label
    Friend WithEvents L_DateStart As System.Windows.Forms.Label
    Friend WithEvents L_DateMode As System.Windows.Forms.Label

    Friend WithEvents TS_SG As System.Windows.Forms.ToolStrip
    Friend WithEvents TSB_SelectScrips As System.Windows.Forms.ToolStripButton
    Friend WithEvents TSCB_Price As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents TSL_Price As System.Windows.Forms.ToolStripLabel
    Friend WithEvents TSL_Grouping As System.Windows.Forms.ToolStripLabel
    Friend WithEvents TSCB_Grouping As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents TSCB_DataGain As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents TSL_DataGain As System.Windows.Forms.ToolStripLabel
    Friend WithEvents ChB_HighOpenLowClose As System.Windows.Forms.CheckBox
    Friend WithEvents ChB_AdjustedClose As System.Windows.Forms.CheckBox
    Friend WithEvents TSS_1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TSB_Open As System.Windows.Forms.ToolStripButton
    Friend WithEvents TSL_ListName As System.Windows.Forms.ToolStripLabel
    Friend WithEvents TSB_GroupSecurity As System.Windows.Forms.ToolStripButton
    Friend WithEvents TSB_GroupScrips As System.Windows.Forms.ToolStripButton
    Friend WithEvents TSS_2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TSDDB_LiveData As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents TSMI_LiveDataYes As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_LiveDataNo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSDDB_BookmarkView As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents TSMI_Bookmark1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_Bookmark2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_Bookmark3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_Bookmark4 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSTB_ListName As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents TSCB_GainGroupingBy As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents TSL_GainGroupingBy As System.Windows.Forms.ToolStripLabel

    Friend WithEvents TSB_SelectAll As System.Windows.Forms.ToolStripButton
    Friend WithEvents TSB_New As System.Windows.Forms.ToolStripButton
    Friend WithEvents CMS_SG As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents TSMI_SelectAll As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_New As System.Windows.Forms.ToolStripMenuItem

    Friend WithEvents Panel1 As System.Windows.Forms.Panel

    Friend WithEvents ZGC_SG As ZedGraph.ZedGraphControl
    Friend WithEvents Panel2 As System.Windows.Forms.Panel

#End If
#End Region

#Region " F_SG - Load - Modifications de textes (Translate) "

    ''' <summary>
    ''' Subscribes each control event to its handler with AddHandler and should run once, before the
    ''' form is shown. Created becomes True only when the handle is made, so a call after that wires
    ''' nothing. Each call made while Created is still False adds another subscription, and that
    ''' handler then runs once per call.
    ''' </summary>
    Public Sub Handler_F_SG()

        Try

            ' Ne pas charger plusieurs fois de suite
            If Not Created Then

                ' The two group buttons report CheckStateChanged, so their handlers run on every
                ' check or uncheck, whether the user or code changes the state.
                AddHandler TS_bt_Delta_Graph.CheckStateChanged, AddressOf SecurityGain_ModGain_CheckBox_CheckedChanged
                AddHandler TS_bt_Zoom_XAxis_on_Variation.CheckStateChanged, AddressOf SecurityGain_ModGain_Grid_CheckBox_CheckedChanged
                AddHandler Me.GotFocus, AddressOf StockGraph_Invalidated
                AddHandler TS_cbList.SelectedIndexChanged, AddressOf cb_FieldPrice_SelectedIndexChanged
                AddHandler TS_cbExtend.SelectedIndexChanged, AddressOf LineTypeBenchMark
                AddHandler TS_cb_Min.SelectedIndexChanged, AddressOf CurrenciesBenchMark
                AddHandler TS_cbInflation.SelectedIndexChanged, AddressOf GainPRGroupingByIndexChanged
                AddHandler TS_bt_Horizontal_Zoom.Click, AddressOf BddMod_eLanguageChange
                AddHandler TSS_btMenu.Click, AddressOf RefreshPluginDataInToolStrip
                AddHandler TSS_btExtend.DropDownOpening, AddressOf PrintProfile_Refresh
                AddHandler Tssmenu_extend_SGNat.Click, AddressOf PrintSendExcel
                AddHandler Tssmenu_extend_SGLeak.Click, AddressOf PageSetup_Click
                AddHandler Tssmenu_extend_SGSettling.Click, AddressOf Btn_Print_Click
                AddHandler Tssmenu_extend_SGIR104.Click, AddressOf Btn_Excel_Click
                ' The start side is d_Cmb_Month2 with Tpick2 and the end side is d_Cmb_Month with
                ' tpick. Translate_F_SG pairs them the same way when it fills them from the
                ' minimum and maximum settings.
                AddHandler d_Cmb_Month2.SelectedIndexChanged, AddressOf RefreshDTP
                AddHandler d_Cmb_Month.SelectedIndexChanged, AddressOf RefreshDateTGV
                AddHandler Tpick2.KeyPress, AddressOf tb_KeyPress
                AddHandler tpick.KeyPress, AddressOf tb_KeyPress2
                AddHandler Tpick2.Validated, AddressOf SelectValueDTP
                AddHandler tpick.Validated, AddressOf dp_Date_GraphMax_Validate
                AddHandler Tpick2.ValueChanged, AddressOf dp_Date_GraphMin_ValueChanged
                AddHandler tpick.ValueChanged, AddressOf dp_Date_GraphMax_ValueChanged
                ' DropDown and CloseUp mark when each picker's calendar opens and closes, so the
                ' min and max handlers can tell it apart from ValueChanged, which can fire while
                ' the calendar is still open.
                AddHandler Tpick2.DropDown, AddressOf dp_Date_GraphMin_CalendarOn
                AddHandler tpick.DropDown, AddressOf dp_Date_GraphMax_CalendarOn
                AddHandler Tpick2.CloseUp, AddressOf dp_Date_GraphMin_CalendarOff
                AddHandler tpick.CloseUp, AddressOf dp_Date_GraphMax_CalendarOff
                ' Each of the three data check boxes gets both CheckedChanged, which runs for any
                ' change of Checked, and KeyDown, so keyboard input on them also reaches a handler
                ' of its own.
                AddHandler chkComputeMissing.CheckedChanged, AddressOf cb_byShare_CheckStateChanged
                AddHandler chkComputeMissing.KeyDown, AddressOf cb_byshare_KeyUp
                AddHandler chkMigrateLost.CheckedChanged, AddressOf cb_bysecu_CheckStateChanged
                AddHandler chkMigrateLost.KeyDown, AddressOf cb_bysecu_KeyUp
                AddHandler chkForceMigration.CheckedChanged, AddressOf cb_secdispo_CheckStateChanged
                AddHandler chkForceMigration.KeyDown, AddressOf cb_secdispo_KeyUp
                ' ContextMenuBuilder lets the handler edit the chart's right-click menu before it
                ' opens, PointValueEvent supplies the text shown for the point under the cursor,
                ' and ZoomEvent runs after a zoom changes the axis ranges.
                AddHandler Chart.ContextMenuBuilder, AddressOf _F_SecurityGain_ZedGraphSetting
                AddHandler Chart.PointValueEvent, AddressOf ZGC_SG_PointValueEvent
                AddHandler Chart.MouseMove, AddressOf StockGraph_MouseMove
                AddHandler Chart.MouseDownEvent, AddressOf StockGraph_MouseDownEvent
                AddHandler Chart.MouseUpEvent, AddressOf StockGraph_MouseUpEvent
                AddHandler Chart.Resize, AddressOf PanelEx_Resize
                AddHandler Chart.ZoomEvent, AddressOf StockGraph_ZoomEvent
                AddHandler TS_bt_Zoom_Max.Click, AddressOf BtCollapse_Click
                AddHandler TS_Bt_ExtendOff.Click, AddressOf BtExpand_Click
                AddHandler mrcc_Reset.Click, AddressOf TSMICollapse_Click
                AddHandler TSSmenu_CloneDelta_Pin.Click, AddressOf TSMIExpand_Click
                AddHandler TSSmenu_ZoomOUT.Click, AddressOf RefreshColumnList
                AddHandler TSSmenu_ZoomIN.Click, AddressOf TSMIDefaultColumn_Click

            End If

        Catch ex As Exception

            ' Shows the message and stack trace; subscriptions added before the failing line stay
            ' in place.
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, _sQUO_Youhaveanerrorintheprogram, MessageBoxButtons.OK, MessageBoxIcon.None)

        End Try

    End Sub

    ''' <summary>
    ''' Works on the form instance it is given rather than on Me, so the caller picks which F_SG to
    ''' translate. Returns True when every step ran and False at the first exception, without a
    ''' message; controls after the failing step keep their previous text and items.
    ''' </summary>
    Public Function Translate_F_SG(ByVal oF_SG As F_SG) As Boolean

        Try

#Region " sGN_Group - Group "

            ' Both group buttons are the ones whose CheckStateChanged handlers Handler_F_SG wires.
            oF_SG.TS_bt_Delta_Graph.Text = oRM.GetString(_sQUO_GroupSecurityBy)

            oF_SG.TS_bt_Zoom_XAxis_on_Variation.Text = oRM.GetString(_sQUO_GroupScrips)

#End Region

#Region " sGN_SecurityGroup - Group "

            ' The same New and SelectAll keys feed both the toolbar buttons and the context menu
            ' items, so the two stay worded alike.
            oF_SG.TS_Bt_ExtendOff.Text = oRM.GetString(_sQUO_New)
            oF_SG.TS_bt_Zoom_Max.Text = oRM.GetString(_sQUO_SelectAll)

            oF_SG.TSSmenu_CloneDelta_Pin.Text = oRM.GetString(_sQUO_New)
            oF_SG.mrcc_Reset.Text = oRM.GetString(_sQUO_SelectAll)

            oF_SG.TS_bt_Horizontal_Zoom.ToolTipText = oRM.GetString(_sQUO_Open)
            oF_SG.TS_bt_Inflation_Correction.Text = oRM.GetString(_sQUO_SelectSecurityGainListName)

            oF_SG.TSS_btMenu.Text = oRM.GetString(_sQUO_SelectScrips)

#End Region

#Region " sGN_Price - Group "

            oF_SG.LblBU.Text = oRM.GetString(_sQUO_SGS_NotesPrice)

            ' Each selector starts from its stored choice: GetXml_KeyInteger reads the integer
            ' saved under the given key for STR_PluginNameSecurityGain in XmlDocReference, and
            ' that integer goes with bGlobalInProgress to the filling routine.
            Get_PriceOnlineCombo(oF_SG.TS_cbList.ComboBox, GetXml_KeyInteger(XmlDocReference, _s_WInterdayAdjusted, STR_PluginNameSecurityGain), bGlobalInProgress)

#End Region


#Region " sGN_DataGain - Group "

            oF_SG.TS_Lbl_Max.Text = oRM.GetString(_sQUO_SGS_NotesReturns)

            Get_DataGainCombo(oF_SG.TS_cbExtend.ComboBox, GetXml_KeyInteger(XmlDocReference, _s_WDataGain, STR_PluginNameSecurityGain), bGlobalInProgress)

#End Region

#Region " sGN_Grouping - Group "

            oF_SG.TS_Lbl_Min.Text = oRM.GetString(_sQUO_SGS_NotesFrequency)

            Get_GroupingGraphCombo(oF_SG.TS_cb_Min.ComboBox, GetXml_KeyInteger(XmlDocReference, _s_WSgis_Grouping, STR_PluginNameSecurityGain), bGlobalInProgress)

#End Region

#Region " sGN_Grouping - Group "

            ' This label takes the same NotesFrequency text as TS_Lbl_Min, while its combo is
            ' filled from the gain grouping setting instead of the grouping one.
            oF_SG.TS_Lbl_inflation.Text = oRM.GetString(_sQUO_SGS_NotesFrequency)

            Get_GainGroupingByCombo(oF_SG.TS_cbInflation.ComboBox, GetXml_KeyInteger(XmlDocReference, _s_WGemis_GrainGroupingBy, STR_PluginNameSecurityGain), bGlobalInProgress)

#End Region

#Region " sGN_LiveData - Group "

            oF_SG.TSS_btZoom.Text = oRM.GetString(_sQUO_SGS_NotesLiveData)

            oF_SG.TSSmenu_ZoomOUT.Text = oRM.GetString(_sQUO_CB_Yes)
            oF_SG.TSSmenu_ZoomIN.Text = oRM.GetString(_sQUO_CB_No)

#End Region

#Region " sGN_BookmarkView - Group "

            oF_SG.TSS_btExtend.Text = oRM.GetString(_sQUO_SGS_NotesBookmarkView)

            ' The four bookmark items take BookmarkView1 to BookmarkView4 in order; Handler_F_SG
            ' sends their Click events to the print, page setup and Excel handlers.
            oF_SG.Tssmenu_extend_SGNat.Text = oRM.GetString(_sQUO_SGS_BookmarkView1)
            oF_SG.Tssmenu_extend_SGLeak.Text = oRM.GetString(_sQUO_SGS_BookmarkView2)
            oF_SG.Tssmenu_extend_SGSettling.Text = oRM.GetString(_sQUO_SGS_BookmarkView3)
            oF_SG.Tssmenu_extend_SGIR104.Text = oRM.GetString(_sQUO_SGS_BookmarkView4)

            oF_SG.TSmenu_extend_Txt.ToolTipText = oRM.GetString(_sQUO_SecurityGainListName)

#End Region

#Region " sGN_Date - Group "

            oF_SG.Label4.Text = oRM.GetString(_sQUO_LongCalendarDateMode)
            oF_SG.lblDate2.Text = oRM.GetString(_sQUO_SGS_DateStart)
            oF_SG.lblperiod.Text = oRM.GetString(_sQUO_SGS_DateEnd)

            ' Both date settings are read once and reused for the two combos and the picker pair,
            ' so all four start from the same stored values.
            Dim iCMX As Integer = GetXml_KeyInteger(XmlDocReference, _s_WDateMaxLong, STR_PluginNameSecurityGain)

            Dim iCMN As Integer = GetXml_KeyInteger(XmlDocReference, _s_WDateMinLong, STR_PluginNameSecurityGain)

            ' iCMN is passed as the CalendarDateMinFromDateMax value and iCMX as the
            ' CalendarDateMaxFromToday value. These are the same pairings the picker call
            ' below uses.
            Get_DateMinCombo(oF_SG.d_Cmb_Month2, _sQUO_MinimumCalendarYear, CType(iCMN, CalendarDateMinFromDateMax), bGlobalInProgress)

            Get_DateMaxCombo(oF_SG.d_Cmb_Month, _sQUO_MaximumCalendarYearFromToday, CType(iCMX, CalendarDateMaxFromToday), bGlobalInProgress)

            ' Tpick2 gets the minimum setting and tpick the maximum, matching the start and end
            ' combos filled just above.
            Get_DateMaxDTP(oF_SG.Tpick2, CType(iCMN, CalendarDateMinFromDateMax), oF_SG.tpick, CType(iCMX, CalendarDateMaxFromToday), bGlobalInProgress, False)

#End Region

#Region " sGN_DataToImport - Group "

            ' The three import check boxes get the high/open/low/close, adjusted close and
            ' combined texts, in that order.
            oF_SG.chkComputeMissing.Text = oRM.GetString(_sQUO_HighOpenLowClose)
            oF_SG.chkMigrateLost.Text = oRM.GetString(_sQUO_AdjustedClose)
            oF_SG.chkForceMigration.Text = oRM.GetString(_sQUO_BothHighLowOpenCloseAdjustedClose)

#End Region

            Return True

        Catch ex As Exception

            ' The exception details are dropped; the caller only sees False.
            Return False

        End Try

    End Function

#End Region

End Class
