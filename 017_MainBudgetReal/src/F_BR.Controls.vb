' The controls the code of F_BR uses that no designer file declares. Each part of F_BR names its
' controls its own way and none of these is created (F_BR.designer.vb's InitializeComponent creates the form):
' they are declared here so that the code compiles, and they stay Nothing. Those that the host's calls and the
' view buttons reach (PluginClass's LoadForm, ApplyParameters, ReturnParametersSelected; Btn_BR_*_Check) are
' created here, off the form: they hold the state the host saves and gives back.
Partial Public Class F_BR
    Inherits Form

    Friend RB_BR_ByPeriod_Bar As New RadioButton, RB_BR_ByPeriod_Line As New RadioButton, RB_BR_ByPeriod_Pie As New RadioButton
    Friend RB_BR_ByPeriod_PerCat As New RadioButton, RB_BR_ByPeriod_PerAmount As New RadioButton
    Friend RB_BR_ByCategoryPeriod_Bar As New RadioButton, RB_BR_ByCategoryPeriod_Line As New RadioButton
    Friend Check_BR_ByCat_Consolidated As New CheckBox, Check_BR_ByCat_AddZeroWithValue As New CheckBox
    Friend Check_BR_ByCategoryPeriod_DisplayCategoryPerCat As New CheckBox, Check_BR_ByCategory_ShowForecast As New CheckBox
    Friend DTP_BR_Grid_Chart_Grid_Draw As New ComboBox, DTP_BR_Grid_Chart_Grid_Sort As New ComboBox
    Friend DTP_BR_Grid_Chart_Grid_Order As New ComboBox, DTP_BR_Grid_Chart_Grid_Icon As New ComboBox

    ' F_BR.Presentation.vb
    Friend TsmiExpandCollapseColumn, TsmiTools, TsmiModBRSearch, TsmiModBRExpandCollapse, TsmiModBRPrint As ToolStripMenuItem
    Friend TsiGraphLine, TsiModBRSearchParamDisplayCatWithoutValue, TsiSAMultiAccount As ToolStripMenuItem
    Friend TsbHeaderBudgetOption, TsbHeaderRealOption, TsbHeaderLegendOption, TsbHeaderAxisOption As ToolStripDropDownButton
    Friend TsbHeaderGraphCatOption, TsbHeaderGraphPieOption, TsbHeaderGraphPerOption As ToolStripDropDownButton
    Friend TslModBRDisplay, TslAccount, TslModBRSearchParamYear, TslModBRSearchParamThirdParty, TslBRSearchYear As ToolStripLabel
    Friend TslBRSearchYearFrom, TslBRSearchYearTo, TslModBRSearchParamPeriodWarningMsg As ToolStripLabel
    Friend TssAccount, TssModBRExpandCollapse As ToolStripSeparator
    Friend TscBRSearchParamYearTo, TscModBRSearchParamPeriod, TscBRSearchParamYearFrom As ToolStripComboBox
    Friend TscModBrSearchParamMonthFrom, TscModBrSearchParamMonthTo, TscModBrSearchParamThirdPartyFrom, TscModBrSearchParamThirdPartyTo As ToolStripComboBox
    Friend TslModBRSearchParamPeriodFrom, TslModBRSearchParamThirdPartyTo As ToolStripLabel
    Friend TsDtpModBRSearchParamFrom, TsDtpModBRSearchParamTo As DateTimePicker
    Friend TsComboYear, TsComboThirdParty As ComboBox
    Friend TsDtpDateStart, TsDtpDateEnd As DateTimePicker
    Friend PnlBRParam, PnlBRParamYear As Panel
    ' F_BR.ViewButtons.vb (the grid's refresh reads it: off the form)
    Friend Cbb_BR_TimeLapse As New ComboBox
    ' The filter boxes each view shows or hides (Btn_BR_*_Check): off the form.
    Friend PB_BR_Category1 As New Panel, PB_BR_Category2 As New Panel, PB_BR_Category3 As New Panel
    Friend PB_BR_Period1 As New Panel, PB_BR_Period2 As New Panel, PB_BR_Period3 As New Panel, PB_BR_Period4 As New Panel
    Friend PB_BR_PeriodOnly1 As New Panel, PB_BR_PeriodOnly2 As New Panel
    ' F_BR.GraphEvents.vb
    ' The graph criteria Get_GraphCriteria and the graph's tooltips read (PluginClass.ReturnParametersSelected): off the form.
    Friend cb_ShowBalance As New CheckBox, cb_ShowEndOfMonth As New CheckBox
    Friend cb_ShowDetail As New CheckBox, cb_ShowCommitted As New CheckBox, cb_ShowPercent As New CheckBox
    Friend rb_DailyDisplay As New RadioButton, rb_MonthDisplay As New RadioButton, rb_QuaterDisplay As New RadioButton
    Friend rb_AllAccount As New RadioButton, rb_Summary As New RadioButton
    Friend pnl_Filter As Panel
    Friend txt_FilterPartyName As TextBox
    ' F_BR.FilterEvents.vb
    Friend CHK_Nature, CHK_Category, CHK_Class As CheckBox
    Friend RB_Month As New RadioButton, RB_Quarter As New RadioButton, RB_Year As New RadioButton
    ' F_BR.PeriodGraph.vb (no control of the designer's sets the week grouping or the date the period graph reads)
    ' (the graph by period's refresh reads them: off the form)
    Friend RB_Week As New RadioButton, ComboBoxDateFilter As New ComboBox
    ' F_BR.CategoryGraph.vb (the synthesis grid's hidden graph-id column and two label options of the graph by category)
    Friend GraphId As DataGridViewColumn, CheckBoxSubBDCat As CheckBox, CheckBoxSubCat As CheckBox
    Friend CB_Account As ComboBox
    Friend ModBRGraphPer As Control
    Friend TreeGridViewDetailPer As AdvancedDataGridView.TreeGridView
    ' F_BR.ThematicPrinting.vb
    Friend WithEvents Chk_Display_BR_Thematic_Grid As CheckBox
    Friend WithEvents Btn_BR_Thematic_Run_Calc As ToolStripButton
    Friend WithEvents Btn_BR_Thematic_Run_Bookmark As ToolStripButton
    Friend WithEvents Btn_Export_ExcelBKM As ToolStripButton
    Friend WithEvents Btn_BR_Thematic_Modal_Print_A4_Ready As ToolStripButton
    Friend WithEvents Btn_BR_Thematic_Print_Preview As ToolStripButton
    Friend WithEvents Btn_BR_Thematic_Run_Print As ToolStripButton
    Friend Chk_Display_BR_UnderAccount As CheckBox
    Friend Grid_BR_Thematic As DataGridView
    Friend BR_AccountSingleColumn As DataGridViewColumn
    Friend txtBR_BkName As TextBox
    Friend oPrintingProfiles_LoadGrid_BR_Profiles As ToolStripMenuItem
End Class
