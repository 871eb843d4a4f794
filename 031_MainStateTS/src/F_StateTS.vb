Imports GesFineBdd
Imports GesFineBdd.BddMod

Imports PluginUIInterface
Imports System.Drawing.Printing
Imports System.Data.OleDb
Imports System.IO

Imports System.Text
Imports System.Collections

Imports System.Drawing

Partial Public Class F_StateTS


#Region "Variables"
    ''' <summary>
    ''' Each delegate field below is bound at construction to a routine of this same form, so code
    ''' holding the form can run translation, presentation or a reload through the delegate instance
    ''' rather than by name.
    ''' </summary>
    Public Delegate Sub Translate_F_StateTSDelegateHandler(ByVal oF_StateTS As F_StateTS)
    Public Translate_F_StateTSDelegate As New Translate_F_StateTSDelegateHandler(AddressOf Translate_F_StateTS)

    Public Delegate Sub Presentation_F_StateTSDelegateHandler(ByVal oF_StateTS As F_StateTS)
    Public Presentation_F_StateTSDelegate As New Presentation_F_StateTSDelegateHandler(AddressOf Presentation_F_StateTS)

    ''' <summary>
    ''' LoadMainDelegate binds to the RefreshType overload of LoadMain, the one that works out from
    ''' the data combo which table to load.
    ''' </summary>
    Public Delegate Sub LoadMainDelegateHandler(ByVal oRefreshType As RefreshType)
    Public LoadMainDelegate As New LoadMainDelegateHandler(AddressOf LoadMain)

#End Region

#Region "New"
    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Subscribes the toolbar, menu, combo and print handlers. The Created test wires them only
    ''' while the form's window does not yet exist, so calling this again after the form is shown
    ''' adds no duplicate subscriptions. Grid events are wired separately in Load_Grid because the
    ''' grid itself is replaced on rebuild.
    ''' </summary>
    Public Sub Handler_F_StateTS()
        Try
            If Not Me.Created Then

                AddHandler ContextMenu_StateTS.Opening, AddressOf ContextMenu_StateTS_Opening
                AddHandler Btn_StateTS_Collapse.Click, AddressOf Click_BtnCollapse
                AddHandler Btn_StateTS_Expand.Click, AddressOf Click_BtnExpand
                AddHandler TSMI_StateTS_DisplayLast.Click, AddressOf Click_DisplayLast
                AddHandler TSMI_StateTS_Collapse.Click, AddressOf Click_TSMICollapse
                AddHandler TSMI_StateTS_Expand.Click, AddressOf Click_TSMIExpand

                AddHandler TSCB_StateTSData.SelectedIndexChanged, AddressOf SelectedIndexChanged_TSCB_StateTSData
                AddHandler TSCB_StateTSPeriod.SelectedIndexChanged, AddressOf SelectedIndexChanged_TSCB_StateTSPeriod
                AddHandler TSCB_StateTSGroup.SelectedIndexChanged, AddressOf SelectedIndexChanged_TSCB_StateTSGroup

                AddHandler TSMI_StateTSColumnDisplay.Click, AddressOf Click_ColumnDisplay
                AddHandler TSMI_StateTSColumnReset.Click, AddressOf Click_ColumnReset

                AddHandler Btn_StateTSCalc.Click, AddressOf Click_CalcMulti

                AddHandler TSMI_Print.DropDownOpening, AddressOf DropDownOpening_Print
                AddHandler TSMI_PrintProfile.Click, AddressOf Click_PrintProfile
                AddHandler TSMI_PageSetup.Click, AddressOf Click_PageSetup
                AddHandler TSMI_PrintPreview.Click, AddressOf Click_PrintPreview
                AddHandler TSMI_PrintRun.Click, AddressOf Click_PrintRun
            End If

        Catch ex As Exception
            ' Handler errors are not rethrown; they go to the shared message dialog with message
            ' and stack trace, and the same pattern repeats through the file.
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, stTITLE_MESSAGE, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub
#End Region

#Region "Translate"
    ''' <summary>
    ''' Fills the three combos and sets every caption and tooltip from the resource manager. The
    ''' data combo is preselected from the saved data setting. Period and grouping start at index 0,
    ''' and LoadMain later replaces them with their saved values when the data choice changes. Any
    ''' exception makes the function return False without showing a message.
    ''' </summary>
    Public Function Translate_F_StateTS(ByVal oF_StateTS As F_StateTS) As Boolean
        Dim bReturn As Boolean

        Try

            Get_StateTSDataCombo(oF_StateTS.TSCB_StateTSData.ComboBox, stPLUGIN_NAME, CType(GetXml_KeyInteger(XmlDocReference, stKEY_STATETS_SETTING & stKEY_TSDATA, stTITLE_MESSAGE), StateTSData), StateTSVariable.bGlobalInProgress)
            Get_StateTSPeriodCombo(oF_StateTS.TSCB_StateTSPeriod.ComboBox, 0, StateTSVariable.bGlobalInProgress)
            Get_StateTSGroupingByCombo(oF_StateTS.TSCB_StateTSGroup.ComboBox, 0, StateTSVariable.bGlobalInProgress)

            oF_StateTS.TSL_StateTSData.Text = oRM.GetString(STRESX_LBL_DATA)
            oF_StateTS.TSL_StateTSPeriod.Text = oRM.GetString(STRESX_LBL_PERIOD)
            oF_StateTS.TSL_StateTSGroup.Text = oRM.GetString(STRESX_LBL_GROUPBY)

            oF_StateTS.Btn_StateTS_Collapse.Text = oRM.GetString(STRESX_LBL_COLLAPSEONELEVEL)
            oF_StateTS.Btn_StateTS_Expand.Text = oRM.GetString(STRESX_LBL_EXPANDONELEVEL)
            oF_StateTS.TSMI_StateTS_DisplayLast.Text = oRM.GetString(STRESX_LBL_TSCASHFLOW_DISPLAYLAST)
            oF_StateTS.TSMI_StateTS_Collapse.Text = oRM.GetString(STRESX_LBL_COLLAPSEONELEVEL)
            oF_StateTS.TSMI_StateTS_Expand.Text = oRM.GetString(STRESX_LBL_EXPANDONELEVEL)

            oF_StateTS.Btn_StateTSCalc.Text = oRM.GetString(STRESX_TXT_RUN)

            oF_StateTS.TSMI_StateTSColumn.Text = oRM.GetString(STRESX_LBL_COLUMN)
            oF_StateTS.TSMI_StateTSColumnDisplay.Text = oRM.GetString(STRESX_LBL_COLUMN_DISPLAY)
            oF_StateTS.TSMI_StateTSColumnReset.Text = oRM.GetString(STRESX_LBL_COLUMN_RESET)

            oF_StateTS.TSMI_Print.Text = oRM.GetString(STRESX_LBL_BTN_PRINT)
            oF_StateTS.TSMI_PrintProfile.Text = oRM.GetString(STRESX_LBL_PRINT_PROFILE)
            oF_StateTS.TSMI_PageSetup.Text = oRM.GetString(STRESX_LBL_PAGE_UP)
            oF_StateTS.TSMI_PrintPreview.Text = oRM.GetString(STRESX_LBL_PRINT_PREVIEW)
            oF_StateTS.TSMI_PrintRun.Text = oRM.GetString(STRESX_LBL_PRINT)

            oF_StateTS.TSMI_PrintName.ToolTipText = oRM.GetString(STRESX_TT_STATETS_PRINT)

            ' When a grid already exists (handle created and Count = 2), resetting oStateTSData to
            ' 0 means the next LoadMain sees a changed data choice and builds a fresh grid whose
            ' column headers pass through Translate_TGV_TSState again. A translation run before
            ' any grid exists skips this step.
            If oF_StateTS.IsHandleCreated AndAlso oF_StateTS.Controls.Count = 2 Then
                StateTSSetting.oStateTSData = 0
                Update_PluginTables(stTITLE_MESSAGE, False, MultiOrSingleMode.Multi)
            End If


            bReturn = True
        Catch ex As Exception
            bReturn = False
        End Try

        Return bReturn
    End Function
#End Region

#Region "Presentation"
    ''' <summary>
    ''' Applies the main font, theme colours and image-list icons to the form and its tool strip
    ''' items. Like translation, it returns False on any exception and does not report it.
    ''' </summary>
    Public Function Presentation_F_StateTS(ByVal oF_StateTS As F_StateTS) As Boolean
        Dim bReturn As Boolean

        Try
            oF_StateTS.Font = oFontMain

            oF_StateTS.TSL_StateTSData.ForeColor = GesFineColor.ColorTextControl
            oF_StateTS.TSL_StateTSPeriod.ForeColor = GesFineColor.ColorTextControl
            oF_StateTS.TSL_StateTSGroup.ForeColor = GesFineColor.ColorTextControl
            oF_StateTS.BackColor = GesFineColor.ColorBackDark

            oF_StateTS.Btn_StateTSCalc.Image = oIcon.ImageList_generic.Images(STR_ICN_TS_CALC)

            oF_StateTS.TSMI_StateTSColumn.Image = oIcon.ImageList_generic.Images(STR_ICN_MENU_COLUMN)
            oF_StateTS.TSMI_StateTSColumn.DropDownDirection = ToolStripDropDownDirection.BelowLeft

            oF_StateTS.Btn_StateTS_Expand.Image = oIcon.ImageList_generic.Images(STR_ICN_VAREXPAND)
            oF_StateTS.Btn_StateTS_Collapse.Image = oIcon.ImageList_generic.Images(STR_ICN_VARREDUCE)
            oF_StateTS.TSMI_StateTS_Expand.Image = oIcon.ImageList_generic.Images(STR_ICN_VAREXPAND)
            oF_StateTS.TSMI_StateTS_Collapse.Image = oIcon.ImageList_generic.Images(STR_ICN_VARREDUCE)

            oF_StateTS.TSMI_Print.Image = oIcon.ImageList_graphmenu.Images(STR_ICN_GM_PRINT)
            oF_StateTS.TSMI_PrintProfile.Image = oIcon.ImageList_generic.Images(STR_ICN_GM_PROFILE)
            oF_StateTS.TSMI_PageSetup.Image = oIcon.ImageList_graphmenu.Images(STR_ICN_GM_PAGESETTING)
            oF_StateTS.TSMI_PrintPreview.Image = oIcon.ImageList_graphmenu.Images(STR_ICN_GM_PRINTPREVIEW)
            oF_StateTS.TSMI_PrintRun.Image = oIcon.ImageList_graphmenu.Images(STR_ICN_GM_PRINT)

            oF_StateTS.TSMI_PrintName.ForeColor = GesFineColor.ColorTextSelect
            oF_StateTS.TSMI_Print.DropDownDirection = ToolStripDropDownDirection.BelowLeft

            bReturn = True
        Catch ex As Exception
            bReturn = False
        End Try

        Return bReturn
    End Function
#End Region

#Region "Main"

    ''' <summary>
    ''' Before the grid's context menu shows, copies StateTSSetting.DisplayOnlyLastPeriod onto the
    ''' "display last" item as both check state and check icon. This is needed because
    ''' Click_DisplayLast only flips the setting and never touches the item.
    ''' </summary>
    Private Sub ContextMenu_StateTS_Opening(ByVal oCT As Object, ByVal oCE As ComponentModel.CancelEventArgs)
        Try
            If StateTSSetting.DisplayOnlyLastPeriod Then
                TSMI_StateTS_DisplayLast.Image = oIcon.ImageList_generic.Images(STR_ICN_CHK_VALID)
                TSMI_StateTS_DisplayLast.CheckState = CheckState.Checked
            Else
                TSMI_StateTS_DisplayLast.Image = Nothing
                TSMI_StateTS_DisplayLast.CheckState = CheckState.Unchecked
            End If

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, stTITLE_MESSAGE, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Reload entry point. It reads the chosen data set from the data combo and compares it with
    ''' StateTSSetting.oStateTSData. On a difference it records the new choice, restores that data
    ''' set's saved grouping and period indices, and then loads the matching table. The RefreshType
    ''' argument is not consulted, and nothing runs unless the form is created and not being
    ''' disposed.
    ''' </summary>
    Private Sub LoadMain(ByVal oRefreshType As RefreshType)

        Try
            If Not Me.Disposing AndAlso Not Me.IsDisposed AndAlso Me.Created Then
                Dim bHasDataChanged As Boolean
                Dim oTsData As StateTSData = CType(TSCB_StateTSData.ComboBox.SelectedValue, StateTSData)
                bHasDataChanged = False
                ' Callers set oStateTSData to 0 to force this branch, for example the data combo
                ' handler and Translate_F_StateTS.
                If oTsData <> StateTSSetting.oStateTSData Then
                    bHasDataChanged = True
                    StateTSSetting.oStateTSData = oTsData
                    ' Raised while SelectedIndex is set by code, so the group and period change
                    ' handlers return at once instead of writing the same values back and starting
                    ' a second load.
                    StateTSVariable.bGlobalInProgress = True
                    Select Case oTsData
                        Case StateTSData.CashFlow
                            TSCB_StateTSGroup.SelectedIndex = GetXml_KeyInteger(XmlDocReference, stKEY_STATETS_SETTING & stKEY_CASHFLOW & stKEY_GROUPING_CONDITION, stTITLE_MESSAGE)
                            TSCB_StateTSPeriod.SelectedIndex = GetXml_KeyInteger(XmlDocReference, stKEY_STATETS_SETTING & stKEY_CASHFLOW & stKEY_PERIOD_CONDITION, stTITLE_MESSAGE)
                        Case StateTSData.PaidGains
                            TSCB_StateTSGroup.SelectedIndex = GetXml_KeyInteger(XmlDocReference, stKEY_STATETS_SETTING & stKEY_TOTALRM & stKEY_GROUPING_CONDITION, stTITLE_MESSAGE)
                            TSCB_StateTSPeriod.SelectedIndex = GetXml_KeyInteger(XmlDocReference, stKEY_STATETS_SETTING & stKEY_TOTALRM & stKEY_PERIOD_CONDITION, stTITLE_MESSAGE)
                    End Select
                    ' The flag is cleared here and again in the Catch block, so a failing settings
                    ' read cannot leave the change handlers muted.
                    StateTSVariable.bGlobalInProgress = False
                End If
                ' bHasDataChanged tells Load_Grid to build a new grid with the column set of the
                ' new data choice instead of reusing the current grid.
                Select Case oTsData
                    Case StateTSData.CashFlow
                        LoadMain(oTsData, bHasDataChanged, TABLE_STATETS_CASHFLOW)
                    Case StateTSData.PaidGains
                        LoadMain(oTsData, bHasDataChanged, TABLE_STATETS_PAIDGAINS)
                End Select
            End If

        Catch ex As Exception
            StateTSVariable.bGlobalInProgress = False
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, stTITLE_MESSAGE, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try

    End Sub

    ''' <summary>
    ''' Fills the named result table for one data set and shows it. Cash-flow rows come from an SQL
    ''' query and are converted to the local currency. Paid-gains rows come from SecurityTSLoad and
    ''' are stamped with a period key. Both paths can keep only the last period, and both then
    ''' derive the account filter and the sorted period list from the table and pass them to
    ''' Load_Grid. The period combo handler calls this directly with bHasDataChanged False so that
    ''' the existing grid is reused.
    ''' </summary>
    Private Sub LoadMain(ByVal oStateTSData As StateTSData, ByVal bHasDataChanged As Boolean, ByVal stNameResultTable As String)

        Try
            If Not Me.Disposing AndAlso Not Me.IsDisposed AndAlso Me.Created Then

                Run_SubStaticFromPlugin(Path.Combine(My.Application.Info.DirectoryPath, stFILE_PLUGIN_FINANCIALCALCULATION), stNAMESPACE_PLUGIN_FINANCIALCALCULATION, stSUBSTATIC_FC_BUILDRESULTFLOWTABLE, oRM.GetString(STRESX_LBL_ACCOUNT), True)

                ' The active result-board item's id serves below as the portfolio id in the
                ' cash-flow query and as the account id passed to SecurityTSLoad.
                Dim iAccountId As Integer = CInt(Run_FunctionStaticFromPlugin(Path.Combine(Path.Combine(My.Application.Info.DirectoryPath, stFOLDER_PLUGIN_ESXBASE), stFILE_PLUGIN_ESXBASE), stNAMESPACE_PLUGIN_ESXBASE, "ResultBoard_GetActiveListItemId", Nothing))

                ' Local-currency id from the preferences, used to filter cash-flow rows.
                Dim iCurrencyId As Integer = GetXml_KeyInteger(XmlDocReference, stKEY_PREFERENCE_SETTING & stKEY_CURRENCY_LOCAL, String.Empty)

                ' Rows are compared by name against stCurrencyName, and rows in any other currency
                ' get converted to it.
                Dim stCurrencyName As String = Run_FunctionStaticFromPlugin(Path.Combine(My.Application.Info.DirectoryPath, stFILE_PLUGIN_FINANCIALCALCULATION), stNAMESPACE_PLUGIN_ESXBASE, stFUNCTION_FC_CURRENCYGETACTIVELISTITEM, Nothing).ToString

                Select Case oStateTSData
                    Case StateTSData.CashFlow
                        Dim stIdAccount As String = String.Empty
                        ' Period index 0 selects the yearly account id list and index 1 the
                        ' monthly one. The same index later decides whether the last-period cutoff
                        ' falls on a year start or a month start.
                        Select Case TSCB_StateTSPeriod.SelectedIndex
                            Case 0 'Year
                                stIdAccount = stACCOUNTID_TSCASHFLOWYEAR
                            Case 1 'Month
                                stIdAccount = stACCOUNTID_TSCASHFLOWMONTH
                        End Select

                        ' Selects equity-book rows that meet all of these conditions: account id
                        ' in the period's id list, local currency id, the active portfolio id,
                        ' active flag true, one of four fixed transaction type ids, and market
                        ' type 3. Results are ordered by period date ascending. All values are
                        ' concatenated directly into the command text.
                        Dim stSQLCmd As String = stQUERY_SELECT & stQUERY_TABLE_EQUITYBOOK _
                                                 & stQUERY_WHERE & stFLD_ACCOUNTID _
                                                 & stSQL_IN_REPLACE & stQUERY_LEFTPARENTHESIS _
                                                 & stIdAccount _
                                                 & stQUERY_RIGHTPARENTHESIS & stWRITE_AND _
                                                 & stFLD_CURRENCYID & stQUERY_EQUAL _
                                                 & iCurrencyId _
                                                 & stWRITE_AND & stFLD_PORTFOLIOID & stQUERY_EQUAL _
                                                 & iAccountId _
                                                 & stWRITE_AND & stFLD_ISACTIVE & stQUERY_EQUAL _
                                                 & Get_BoolToSQL(True) _
                                                 & stWRITE_AND & stFLD_TRANSACTIONTYPEID _
                                                 & stSQL_IN_REPLACE & stQUERY_LEFTPARENTHESIS _
                                                 & 100 _
                                                 & stWRITE_COMA & 200 _
                                                 & stWRITE_COMA & 170 _
                                                 & stWRITE_COMA & 180 _
                                                 & stQUERY_RIGHTPARENTHESIS & stWRITE_AND _
                                                 & stFLD_MARKETTYPEID & stQUERY_EQUAL _
                                                 & 3 _
                                                 & stQUERY_ORDERBY & stFLD_DATEPERIOD & stWRITE_SPACE & stQUERY_ASC

                        LoadTableBddInTableDts(stNameResultTable, stSQLCmd, oConnection, oDataSetMain, Nothing)

                        ' oLastDate keeps Date's default (year 1, 1 January) when last-period mode
                        ' is off or no date matches, so no row falls before it and nothing is
                        ' trimmed.
                        Dim oLastDate As New Date
                        If StateTSSetting.DisplayOnlyLastPeriod Then

                            ' Finds the latest period date among rows passing
                            ' stFILTER_STATETS_DATEPERIOD and cuts it back to the start of its
                            ' period. For example, a latest date of 17 August in year Y gives 1
                            ' January Y with period index 0, and 1 August Y with index 1, so every
                            ' row of that year or month is kept.
                            Dim oResultMax As Object = oDataSetMain.Tables(stNameResultTable).Compute(stFUNCTION_MAX & stQUERY_LEFTPARENTHESIS & stFLD_DATEPERIOD & stQUERY_RIGHTPARENTHESIS, stFILTER_STATETS_DATEPERIOD)
                            If oResultMax IsNot DBNull.Value Then oLastDate = CDate(oResultMax)

                            If TSCB_StateTSPeriod.SelectedIndex = 0 Then
                                oLastDate = New Date(oLastDate.Year, 1, 1)
                            Else
                                oLastDate = New Date(oLastDate.Year, oLastDate.Month, 1)
                            End If
                        End If

                        ' First pass. It deletes rows before the cutoff and, for each kept row in
                        ' a foreign currency, registers the (currency, date) pair for both that
                        ' currency and the local currency. Delete on a loaded row only marks it as
                        ' deleted, so the For Each can continue, and AcceptChanges then drops the
                        ' marked rows.
                        For Each rowH As DataRow In oDataSetMain.Tables(stNameResultTable).Rows
                            If Not StateTSSetting.DisplayOnlyLastPeriod OrElse CDate(rowH(stFLD_DATEPERIOD)) >= oLastDate Then
                                ' The name comparison ignores case, so "abc" and "ABC" count as
                                ' the same currency and no conversion is done.
                                If String.Compare(rowH.Item(stFLD_CURRENCYNAME).ToString, stCurrencyName, True) <> 0 Then
                                    Set_CurrencyDateValueNull(rowH.Item(stFLD_CURRENCYNAME).ToString, CDate(rowH(stFLD_DATEPERIOD)).Date)
                                    Set_CurrencyDateValueNull(stCurrencyName, CDate(rowH(stFLD_DATEPERIOD)).Date)
                                End If
                            Else
                                rowH.Delete()
                            End If
                        Next
                        oDataSetMain.Tables(stNameResultTable).AcceptChanges()
                        ' Fills the currency values for the registered pairs. The second pass
                        ' looks up each pair by the (name, date) key of
                        ' TABLE_STATETS_CURRENCYDATE, and that lookup depends on both pairs having
                        ' been registered in the first pass.
                        Set_CurrencyDateValueLoad()

                        ' Second pass. It converts each foreign-currency end amount with factor =
                        ' local-currency value / row-currency value for the row's date, then
                        ' rounds to the row's own decimal count. Example: a local value of 1.20
                        ' and a row-currency value of 1.50 give a factor of 0.8, so 250.555
                        ' becomes 200.444, and with 2 decimals 200.44.
                        For Each rowH As DataRow In oDataSetMain.Tables(stNameResultTable).Rows
                            If String.Compare(rowH.Item(stFLD_CURRENCYNAME).ToString, stCurrencyName, True) <> 0 Then
                                Dim rowCurrency As DataRow
                                rowCurrency = oDataSetMain.Tables(TABLE_STATETS_CURRENCYDATE).Rows.Find(New Object() {rowH.Item(stFLD_CURRENCYNAME).ToString, CDate(rowH(stFLD_DATEPERIOD)).Date})
                                Dim rowFCCurrency As DataRow
                                rowFCCurrency = oDataSetMain.Tables(TABLE_STATETS_CURRENCYDATE).Rows.Find(New Object() {stCurrencyName, CDate(rowH(stFLD_DATEPERIOD)).Date})
                                ' The amount is left untouched when either value is null or the
                                ' row-currency value is 0; this keeps the division defined.
                                If rowFCCurrency(stFLD_CURRENCYVALUE) IsNot DBNull.Value AndAlso rowCurrency(stFLD_CURRENCYVALUE) IsNot DBNull.Value AndAlso CDec(rowCurrency(stFLD_CURRENCYVALUE)) <> 0 Then
                                    Dim dcMultiplyingFactor As Decimal = CDec(rowFCCurrency(stFLD_CURRENCYVALUE)) / CDec(rowCurrency(stFLD_CURRENCYVALUE))
                                    ' Math.Round on a Decimal with a digit count uses banker's
                                    ' rounding, so a value exactly halfway goes to the even last
                                    ' digit (1.125 becomes 1.12).
                                    If rowH(stFLD_AMOUNTEND) IsNot DBNull.Value Then rowH(stFLD_AMOUNTEND) = Math.Round(CDec(rowH(stFLD_AMOUNTEND)) * dcMultiplyingFactor, CInt(rowH(stFLD_DESIGNCURRENCYDECIMALNBR)))
                                End If
                            End If
                        Next
                        oDataSetMain.Tables(stNameResultTable).AcceptChanges()

                    Case StateTSData.PaidGains

                        ' The paid-gains table is dropped first, so the Year column below is
                        ' always added to a freshly loaded table. Adding a column whose name the
                        ' table already has would throw.
                        If oDataSetMain.Tables(stNameResultTable) IsNot Nothing Then
                            oDataSetMain.Tables.Remove(stNameResultTable)
                        End If

                        Dim stAccountListSelected As String = String.Empty
                        Dim alSecurityCheck As ArrayList = Get_AccountListSecurityCheck(stAccountListSelected)
                        SecurityTSLoad(iCurrencyId, iAccountId, RefreshType.NewLoad, stNameResultTable, Nothing, 0, False, stAccountListSelected, True, Nothing, Date.Today, True, stCurrencyName, False)

                        ' Year holds each kept row's period key: the year number in year mode, or
                        ' the first day of the operation's month formatted for the database in
                        ' month mode. Later the distinct keys become the grid's period list.
                        oDataSetMain.Tables(stNameResultTable).Columns.Add(stFLD_YEAR, GetType(String))

                        Dim oLastDate As New Date
                        If StateTSSetting.DisplayOnlyLastPeriod Then

                            ' Applies the same cutoff rule as cash flow, but over operation dates,
                            ' and only among rows with account type 200 and no income type, which
                            ' are the only rows the loop below keeps.
                            Dim oResultMax As Object = oDataSetMain.Tables(stNameResultTable).Compute(stFUNCTION_MAX & stQUERY_LEFTPARENTHESIS & stFLD_DATEOPERATION & stQUERY_RIGHTPARENTHESIS, stFLD_ACCOUNTTYPEID & stQUERY_EQUAL & 200 & stWRITE_AND & stFLD_INCOMETYPEID & stSQL_ISNULL)
                            If oResultMax IsNot DBNull.Value Then oLastDate = CDate(oResultMax)

                            If TSCB_StateTSPeriod.SelectedIndex = 0 Then
                                oLastDate = New Date(oLastDate.Year, 1, 1)
                            Else
                                oLastDate = New Date(oLastDate.Year, oLastDate.Month, 1)
                            End If
                        End If

                        ' Keeps rows with account type 200, a null income type and a date on or
                        ' after the cutoff, and stamps each with its period key. Every other row
                        ' is marked deleted and then removed by AcceptChanges.
                        For Each rowH As DataRow In oDataSetMain.Tables(stNameResultTable).Rows
                            If CInt(rowH(stFLD_ACCOUNTTYPEID)) = 200 AndAlso rowH(stFLD_INCOMETYPEID) Is DBNull.Value Then
                                If Not StateTSSetting.DisplayOnlyLastPeriod OrElse CDate(rowH(stFLD_DATEOPERATION)) >= oLastDate Then
                                    If TSCB_StateTSPeriod.SelectedIndex = 0 Then
                                        rowH(stFLD_YEAR) = CDate(rowH(stFLD_DATEOPERATION)).Year
                                    Else
                                        rowH(stFLD_YEAR) = FormatDate_DateToBdd(New Date(CDate(rowH(stFLD_DATEOPERATION)).Year, CDate(rowH(stFLD_DATEOPERATION)).Month, 1))
                                    End If
                                Else
                                    rowH.Delete()
                                End If
                            Else
                                rowH.Delete()
                            End If
                        Next
                        oDataSetMain.Tables(stNameResultTable).AcceptChanges()

                End Select

                ' The account ids left in the result table form the filter passed, together with
                ' the active-portfolio tree, to Get_SecurityStructureFromSecurityId, so only
                ' structures for those accounts reach the grid.
                Dim stWhere As String = Get_SQLWhereFromDataTable(stFLD_ACCOUNTID, stNameResultTable, oDataSetMain, False)

                Dim tgv As TreeView = CType(Get_Plugin(stPLUGIN_UI_PORTFOLIOACTIVE, True).ReturnControlOfItems, TreeView)
                Dim ssSecurity() As SecurityStock = Get_SecurityStructureFromSecurityId(tgv, stWhere)

                ' Starts as an empty array (upper bound -1), so when there are no period values
                ' Load_Grid receives zero periods rather than Nothing.
                Dim sSelectedCheckedYear(-1) As String
                ' Period keys come back comma-separated and are sorted as strings. Year numbers of
                ' equal length sort in chronological order this way, for example "2019" before
                ' "2020".
                Dim stWhereAccountDate As String = Get_SQLWhereFromDataTable(stFLD_YEAR, stNameResultTable, oDataSetMain, False)
                If stWhereAccountDate <> String.Empty Then
                    sSelectedCheckedYear = stWhereAccountDate.Split(","c)
                    Array.Sort(sSelectedCheckedYear)
                End If

                Load_Grid(oStateTSData, bHasDataChanged, stNameResultTable, stCurrencyName, ssSecurity, sSelectedCheckedYear)

                Dim stTitleText As String = String.Empty
                Dim stSubTitleText As String = String.Empty
                Run_SubStaticFromPlugin(Path.Combine(My.Application.Info.DirectoryPath, stFILE_PLUGIN_FINANCIALCALCULATION), stNAMESPACE_PLUGIN_FINANCIALCALCULATION, stSUBSTATIC_FC_GETTITLESUBTITLE, stTITLE_MESSAGE, stTitleText, stSubTitleText)

                Run_SubStaticFromPlugin(Path.Combine(My.Application.Info.DirectoryPath, stFILE_PLUGIN_FINANCIALCALCULATION), stNAMESPACE_PLUGIN_FINANCIALCALCULATION, stSUBSTATIC_FC_CURRENCYPRESENTATION, True)
            End If

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, stTITLE_MESSAGE, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try

    End Sub

    ''' <summary>
    ''' Shows the result table in the tree grid. It builds a new grid when none exists, when the
    ''' data choice changed, or under Mono. Otherwise it reuses the current grid, clears its nodes
    ''' and relabels the first column with the chosen grouping. In both cases it then builds the
    ''' tree for that grouping, runs the per-level regroup passes and sets node expansion.
    ''' </summary>
    Private Sub Load_Grid(ByVal oStateTSData As StateTSData, ByVal bHasDataChanged As Boolean, ByVal stNameResultTable As String, ByVal stCurrencyName As String, ByVal ssSecurity() As SecurityStock, ByVal sSelectedCheckedYear() As String)

        Try
            Dim stStoredNode As String = String.Empty
            Dim dgv As AdvancedDataGridView.TreeGridView
            ' Count = 1 means the form holds only its one other control. Once a grid is added at
            ' index 0, Count is 2.
            If Me.Controls.Count = 1 OrElse bHasDataChanged OrElse bRunUnderMono Then
                ' A non-empty StateTSSetting.stParametersSaved asks to keep the user's expansion,
                ' so it is read from the old grid before that grid is replaced.
                If Me.Controls.Count = 2 AndAlso StateTSSetting.stParametersSaved <> String.Empty Then
                    stStoredNode = TreeGridView_GetNodeExpand(CType(Me.Controls(0), AdvancedDataGridView.TreeGridView))
                End If

                ' Handlers are attached to this new grid instance. The old grid is disposed below,
                ' and its handlers go with it.
                dgv = TGV_BuildTGVTSState(oStateTSData)
                AddHandler dgv.CellContentClick, AddressOf TGV_CellContentClick
                AddHandler dgv.CellMouseEnter, AddressOf TGV_CellMouseEnter
                AddHandler dgv.CellMouseLeave, AddressOf TGV_CellMouseLeave
                AddHandler dgv.ColumnWidthChanged, AddressOf TGV_ColumnWidthChanged
                AddHandler dgv.ColumnDisplayIndexChanged, AddressOf TGV_ColumnDisplayIndexChanged
                AddHandler CType(dgv, Control).LostFocus, AddressOf CtrlMenu_LostFocus

                ' The grid takes the form's context menu, whose Opening handler keeps the
                ' last-period check in step with the setting.
                CType(dgv, Control).ContextMenuStrip = ContextMenu_StateTS
                Translate_TGV_TSState(oStateTSData, dgv.Columns, TSCB_StateTSGroup)

                Dim stKeyRegistry As String = String.Empty
                Select Case oStateTSData
                    Case StateTSData.CashFlow
                        stKeyRegistry = GetXml_KeyString(XmlDocReference, stKEY_STATETS_SETTING & stKEY_TSCASHFLOW & stKEY_COLUMN_SETTING, stTITLE_MESSAGE)
                    Case StateTSData.PaidGains
                        stKeyRegistry = GetXml_KeyString(XmlDocReference, stKEY_STATETS_SETTING & stKEY_TOTALRM & stKEY_COLUMN_SETTING, stTITLE_MESSAGE)
                End Select
                ' Applies the saved column layout stored under the current data set's key, either
                ' cash flow or paid gains.
                DGV_Apply_DisplayColumn(dgv.Columns, stKeyRegistry, StateTSVariable.bGlobalInProgress)

                ' The old grid is removed and disposed before the new one is added. This keeps
                ' Count at 2 with the grid at index 0, which every handler reading Controls(0)
                ' relies on.
                If Me.Controls.Count = 2 Then
                    Dim oOldGrid As Control = Me.Controls(0)
                    Me.Controls.RemoveAt(0)
                    oOldGrid.Dispose()
                End If
                Me.Controls.Add(dgv)
                Me.Controls.SetChildIndex(dgv, 0)
                ' Tag keeps the period list so that SelectedIndexChanged_TSCB_StateTSGroup can
                ' rebuild the tree without reloading the data.
                dgv.Tag = sSelectedCheckedYear
            Else
                dgv = CType(Me.Controls.Item(0), AdvancedDataGridView.TreeGridView)
                If StateTSSetting.stParametersSaved <> String.Empty Then
                    stStoredNode = TreeGridView_GetNodeExpand(dgv)
                End If

                ' Reuse path: columns, handlers and layout stay as they are, and only the nodes
                ' are rebuilt.
                dgv.Nodes.Clear()

                CType(dgv, DataGridView).Columns(0).HeaderText = TSCB_StateTSGroup.SelectedItem.ToString()
                ' An empty period list leaves the previous Tag in place.
                If sSelectedCheckedYear.Length > 0 Then dgv.Tag = sSelectedCheckedYear
            End If

            ' The grouping combo index is cast directly to StateTSGroupingBy, so the order of the
            ' combo's items must match the enum order.
            Dim oGroup As StateTSGroupingBy = CType(TSCB_StateTSGroup.SelectedIndex, StateTSGroupingBy)
            Dim stAccountListSelected As String = String.Empty
            Dim alSecurityCheck As ArrayList = Get_AccountListSecurityCheck(stAccountListSelected)
            TGV_BuildTreeTSState(oStateTSData, dgv, dgv.Nodes, oGroup, stNameResultTable, stCurrencyName, ssSecurity, sSelectedCheckedYear, alSecurityCheck)
            ' Sets the number of regroup passes: 2 for GroupBySecurity, 1 for GroupByAccount, 3
            ' for any other grouping. The passes run from the deepest level up to level 1, for
            ' example 3, 2, 1.
            Dim iOneMoreLevel As Integer
            Select Case oGroup
                Case StateTSGroupingBy.GroupBySecurity
                    iOneMoreLevel = 2
                Case StateTSGroupingBy.GroupByAccount
                    iOneMoreLevel = 1
                Case Else
                    iOneMoreLevel = 3
            End Select
            For i As Integer = iOneMoreLevel To 1 Step -1
                TGV_CalculTSStateRegroup1(oStateTSData, dgv, dgv.Nodes, i)
            Next
            ' With no saved expansion, one level is expanded, except for GroupBySecurityProperty,
            ' and except for GroupByAccount unless last-period mode is on. With a saved expansion,
            ' the node states captured earlier are restored instead.
            If StateTSSetting.stParametersSaved = String.Empty Then
                If oGroup <> StateTSGroupingBy.GroupBySecurityProperty AndAlso (oGroup <> StateTSGroupingBy.GroupByAccount OrElse StateTSSetting.DisplayOnlyLastPeriod) Then
                    ExpandNLevel(dgv)
                End If
            Else
                'Set case by case node expand
                TreeGridView_SetNodeExpand(dgv, stStoredNode)
            End If
            ' Deselects the first displayed cell, so no cell appears selected after a load.
            If CType(dgv, DataGridView).FirstDisplayedCell IsNot Nothing Then CType(dgv, DataGridView).FirstDisplayedCell.Selected = False
            ' A saved expansion applies to one load only.
            StateTSSetting.stParametersSaved = String.Empty

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, stTITLE_MESSAGE, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try

    End Sub

#End Region

#Region "Button"

    ''' <summary>
    ''' Collapse and expand work one level at a time on the current grid and do nothing when no grid
    ''' exists. Passing Nothing to ExpandNLevel targets Controls(0), while Load_Grid passes its grid
    ''' directly.
    ''' </summary>
    Private Sub CollapseNLevel()
        If Me.Controls.Count = 2 Then TreeGridView_Collapse1Level(CType(Me.Controls(0), AdvancedDataGridView.TreeGridView), 1)
    End Sub
    Private Sub ExpandNLevel(ByVal dgv As AdvancedDataGridView.TreeGridView)
        If dgv Is Nothing Then
            If Me.Controls.Count = 2 Then TreeGridView_Expand1Level(CType(Me.Controls(0), AdvancedDataGridView.TreeGridView), 1)
        Else
            TreeGridView_Expand1Level(dgv, 1)
        End If
    End Sub

    Private Sub Click_BtnCollapse(ByVal qCT As Object, ByVal qE As System.EventArgs)
        CollapseNLevel()
    End Sub

    Private Sub Click_BtnExpand(ByVal qCT As Object, ByVal qE As System.EventArgs)
        ExpandNLevel(Nothing)
    End Sub

    ''' <summary>
    ''' Flips last-period mode and reloads. Because oStateTSData is unchanged, LoadMain reuses the
    ''' grid. Count &gt; 0 also holds before a grid exists, and in that case Load_Grid builds one.
    ''' </summary>
    Private Sub Click_DisplayLast(ByVal qCT As Object, ByVal qE As System.EventArgs)
        Try
            If Me.Controls.Count > 0 Then
                If StateTSSetting.DisplayOnlyLastPeriod Then
                    StateTSSetting.DisplayOnlyLastPeriod = False
                Else
                    StateTSSetting.DisplayOnlyLastPeriod = True
                End If
                LoadMain(RefreshType.NewLoad)
            End If

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, stTITLE_MESSAGE_DISPLAYLAST, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    Private Sub Click_TSMICollapse(ByVal qCT As Object, ByVal qE As System.EventArgs)
        CollapseNLevel()
    End Sub

    Private Sub Click_TSMIExpand(ByVal qCT As Object, ByVal qE As System.EventArgs)
        ExpandNLevel(Nothing)
    End Sub

    Private Sub Click_CalcMulti(ByVal sender As Object, ByVal e As System.EventArgs)
        Run_Calc()
    End Sub

#End Region

#Region "ContextMenu"

    ''' <summary>
    ''' Opens the financial-calculation plugin's column dialog with two entries: key 0 for cash flow
    ''' and key 1 for paid gains. The active data set's entry uses the live grid columns, and the
    ''' other entry is rebuilt from its saved column setting and translated. Each entry also carries
    ''' its settings key and its current setting string.
    ''' </summary>
    Private Sub Click_ColumnDisplay(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            Dim oStateTSData As StateTSData = CType(TSCB_StateTSData.ComboBox.SelectedValue, StateTSData)

            Dim sort As New SortedList

            ' ilcList is declared without New, and its fields are assigned straight away, so
            ' ListColumns is a structure. sort.Add stores a boxed copy, which lets the same
            ' variable be refilled for the second entry without altering the first.
            Dim ilcList As ListColumns

            ilcList.stPluginName = stTITLE_MESSAGE
            ilcList.stBoardName = oRM.GetString(STRESX_LBL_TSCASHFLOW)

            ' Loads first when no grid exists, because the active entry reads the columns at
            ' Controls(0).
            If Me.Controls.Count < 2 Then LoadMain(RefreshType.NewLoad)

            If oStateTSData = StateTSData.CashFlow Then
                ilcList.oColumns = New DataGridViewColumnCollection() {CType(Me.Controls.Item(0), AdvancedDataGridView.TreeGridView).Columns}
            Else
                Dim stKeyRegistry As String = GetXml_KeyString(XmlDocReference, stKEY_STATETS_SETTING & stKEY_TSCASHFLOW & stKEY_COLUMN_SETTING, stTITLE_MESSAGE)
                Dim ilcotherDGV As DataGridViewColumnCollection = DGV_Get_ColumnCollectionFromSetting(stKeyRegistry)
                Translate_TGV_TSState(StateTSData.CashFlow, ilcotherDGV, TSCB_StateTSGroup)
                ilcList.oColumns = New DataGridViewColumnCollection() {ilcotherDGV}
            End If

            ilcList.stKeyRegistry = stKEY_STATETS_SETTING & stKEY_TSCASHFLOW & stKEY_COLUMN_SETTING
            ilcList.stColumnSetting = GetXml_KeyString(XmlDocReference, stKEY_STATETS_SETTING & stKEY_TSCASHFLOW & stKEY_COLUMN_SETTING, stTITLE_MESSAGE)
            ' This value is set once and carries over unchanged into the paid-gains entry, since
            ' only the fields reassigned below change.
            ilcList.iColumnBeginIndexAlwaysInvisible = -1
            sort.Add(0, ilcList)

            ilcList.stBoardName = oRM.GetString(STRESX_LBL_TSPAIDGAINS)
            If oStateTSData = StateTSData.PaidGains Then
                ilcList.oColumns = New DataGridViewColumnCollection() {CType(Me.Controls.Item(0), AdvancedDataGridView.TreeGridView).Columns}
            Else
                Dim stKeyRegistry As String = GetXml_KeyString(XmlDocReference, stKEY_STATETS_SETTING & stKEY_TOTALRM & stKEY_COLUMN_SETTING, stTITLE_MESSAGE)
                Dim ilcotherDGV As DataGridViewColumnCollection = DGV_Get_ColumnCollectionFromSetting(stKeyRegistry)
                Translate_TGV_TSState(StateTSData.PaidGains, ilcotherDGV, TSCB_StateTSGroup)
                ilcList.oColumns = New DataGridViewColumnCollection() {ilcotherDGV}
            End If

            ilcList.stKeyRegistry = stKEY_STATETS_SETTING & stKEY_TOTALRM & stKEY_COLUMN_SETTING
            ilcList.stColumnSetting = GetXml_KeyString(XmlDocReference, stKEY_STATETS_SETTING & stKEY_TOTALRM & stKEY_COLUMN_SETTING, stTITLE_MESSAGE)
            sort.Add(1, ilcList)

            Dim iDataClicked As Integer
            ' A saved data value of 2 opens the dialog on entry 1 (paid gains), and any other
            ' value opens it on entry 0.
            If GetXml_KeyInteger(XmlDocReference, stKEY_STATETS_SETTING & stKEY_TSDATA, stTITLE_MESSAGE) = 2 Then
                iDataClicked = 1
            Else
                iDataClicked = 0
            End If
            Run_SubStaticFromPlugin(Path.Combine(My.Application.Info.DirectoryPath, stFILE_PLUGIN_FINANCIALCALCULATION), stNAMESPACE_PLUGIN_FINANCIALCALCULATION, "DisplayColumn_Load", Me.Handle, sort, iDataClicked)

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, stTITLE_MESSAGE, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try

    End Sub

    ''' <summary>
    ''' Writes the default column setting for the active data set and, when a grid exists, applies
    ''' it immediately.
    ''' </summary>
    Private Sub Click_ColumnReset(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            Select Case CType(TSCB_StateTSData.ComboBox.SelectedValue, StateTSData)
                Case StateTSData.CashFlow
                    SetXml_KeyValue(stKEY_STATETS_SETTING & stKEY_TSCASHFLOW & stKEY_COLUMN_SETTING, ColumnDefault.StateTSCashFlow, stTITLE_MESSAGE)
                    If Me.Controls.Count = 2 Then
                        DGV_Apply_DisplayColumn(CType(Me.Controls(0), AdvancedDataGridView.TreeGridView).Columns, ColumnDefault.StateTSCashFlow, StateTSVariable.bGlobalInProgress)
                    End If
                Case StateTSData.PaidGains
                    SetXml_KeyValue(stKEY_STATETS_SETTING & stKEY_TOTALRM & stKEY_COLUMN_SETTING, ColumnDefault.StateTSPaidGains, stTITLE_MESSAGE)
                    If Me.Controls.Count = 2 Then
                        DGV_Apply_DisplayColumn(CType(Me.Controls(0), AdvancedDataGridView.TreeGridView).Columns, ColumnDefault.StateTSPaidGains, StateTSVariable.bGlobalInProgress)
                    End If
            End Select

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, stTITLE_MESSAGE, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

#End Region

#Region "Combo"

    ''' <summary>
    ''' Saves the new data choice and resets oStateTSData to 0, so LoadMain detects a change,
    ''' restores that set's grouping and period, and builds a new grid. The handler is ignored while
    ''' bGlobalInProgress is raised.
    ''' </summary>
    Private Sub SelectedIndexChanged_TSCB_StateTSData(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            If StateTSVariable.bGlobalInProgress = False Then
                SetXml_KeyValue(stKEY_STATETS_SETTING & stKEY_TSDATA, CInt(TSCB_StateTSData.ComboBox.SelectedValue), stTITLE_MESSAGE)
                StateTSSetting.oStateTSData = 0
                LoadMain(RefreshType.NewLoad)
            End If

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, stTITLE_MESSAGE, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try

    End Sub

    ''' <summary>
    ''' Saves the period index for the active data set and reloads its table with bHasDataChanged
    ''' False, keeping the current grid. It needs an existing grid and does nothing while combos are
    ''' set by code.
    ''' </summary>
    Private Sub SelectedIndexChanged_TSCB_StateTSPeriod(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            If StateTSVariable.bGlobalInProgress = False AndAlso Me.Controls.Count = 2 Then
                Dim oTsData As StateTSData = CType(TSCB_StateTSData.ComboBox.SelectedValue, StateTSData)
                Select Case oTsData
                    Case StateTSData.CashFlow
                        SetXml_KeyValue(stKEY_STATETS_SETTING & stKEY_CASHFLOW & stKEY_PERIOD_CONDITION, TSCB_StateTSPeriod.SelectedIndex, stTITLE_MESSAGE)
                        LoadMain(oTsData, False, TABLE_STATETS_CASHFLOW)
                    Case StateTSData.PaidGains
                        SetXml_KeyValue(stKEY_STATETS_SETTING & stKEY_TOTALRM & stKEY_PERIOD_CONDITION, TSCB_StateTSPeriod.SelectedIndex, stTITLE_MESSAGE)
                        LoadMain(oTsData, False, TABLE_STATETS_PAIDGAINS)
                End Select
            End If

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, stTITLE_MESSAGE, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Saves the grouping for the active data set and rebuilds the tree from the result table
    ''' already in oDataSetMain, without querying again. The period list is the one Load_Grid stored
    ''' in the grid's Tag.
    ''' </summary>
    Private Sub SelectedIndexChanged_TSCB_StateTSGroup(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            If StateTSVariable.bGlobalInProgress = False AndAlso Me.Controls.Count = 2 Then
                Dim stClickedTab As StateTSData = CType(TSCB_StateTSData.ComboBox.SelectedValue, StateTSData)
                Dim stNameResultTable As String = String.Empty

                Select Case stClickedTab
                    Case StateTSData.CashFlow
                        SetXml_KeyValue(stKEY_STATETS_SETTING & stKEY_CASHFLOW & stKEY_GROUPING_CONDITION, TSCB_StateTSGroup.SelectedIndex, stTITLE_MESSAGE)
                        stNameResultTable = TABLE_STATETS_CASHFLOW
                    Case StateTSData.PaidGains
                        SetXml_KeyValue(stKEY_STATETS_SETTING & stKEY_TOTALRM & stKEY_GROUPING_CONDITION, TSCB_StateTSGroup.SelectedIndex, stTITLE_MESSAGE)
                        stNameResultTable = TABLE_STATETS_PAIDGAINS
                End Select
                Dim stCurrencyName As String = Run_FunctionStaticFromPlugin(Path.Combine(My.Application.Info.DirectoryPath, stFILE_PLUGIN_FINANCIALCALCULATION), stNAMESPACE_PLUGIN_ESXBASE, stFUNCTION_FC_CURRENCYGETACTIVELISTITEM, Nothing).ToString

                Dim stWhere As String = Get_SQLWhereFromDataTable(stFLD_ACCOUNTID, stNameResultTable, oDataSetMain, False)

                Dim tgv As TreeView = CType(Get_Plugin(stPLUGIN_UI_PORTFOLIOACTIVE, True).ReturnControlOfItems, TreeView)
                Dim ssSecurity() As SecurityStock = Get_SecurityStructureFromSecurityId(tgv, stWhere)

                Load_Grid(stClickedTab, False, stNameResultTable, stCurrencyName, ssSecurity, CType(CType(Me.Controls(0), AdvancedDataGridView.TreeGridView).Tag, String()))
            End If

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, stTITLE_MESSAGE, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try

    End Sub
#End Region

#Region "Grid"

    ''' <summary>
    ''' Keeps the saved column setting in step with a user width change: it reads the stored string,
    ''' replaces the width at the column's index, and writes the string back. It is muted while
    ''' bGlobalInProgress is raised.
    ''' </summary>
    Private Sub TGV_ColumnWidthChanged(ByVal sender As Object, ByVal e As DataGridViewColumnEventArgs)
        Try
            If StateTSVariable.bGlobalInProgress = False Then
                Dim oTsData As StateTSData = CType(TSCB_StateTSData.ComboBox.SelectedValue, StateTSData)
                Select Case oTsData
                    Case StateTSData.CashFlow
                        Dim stWidthCol As String = GetXml_KeyString(XmlDocReference, stKEY_STATETS_SETTING & stKEY_TSCASHFLOW & stKEY_COLUMN_SETTING, stTITLE_MESSAGE)
                        DGV_Set_DisplayColumnWidth(stWidthCol, e.Column.Index, e.Column.Width)
                        SetXml_KeyValue(stKEY_STATETS_SETTING & stKEY_TSCASHFLOW & stKEY_COLUMN_SETTING, stWidthCol, stTITLE_MESSAGE)
                    Case StateTSData.PaidGains
                        Dim stWidthCol As String = GetXml_KeyString(XmlDocReference, stKEY_STATETS_SETTING & stKEY_TOTALRM & stKEY_COLUMN_SETTING, stTITLE_MESSAGE)
                        DGV_Set_DisplayColumnWidth(stWidthCol, e.Column.Index, e.Column.Width)
                        SetXml_KeyValue(stKEY_STATETS_SETTING & stKEY_TOTALRM & stKEY_COLUMN_SETTING, stWidthCol, stTITLE_MESSAGE)
                End Select
            End If

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, stTITLE_MESSAGE, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try

    End Sub

    ''' <summary>
    ''' After the user reorders columns, recomputes the display order in the saved setting from the
    ''' grid's current columns. It needs a grid at Controls(0).
    ''' </summary>
    Private Sub TGV_ColumnDisplayIndexChanged(ByVal sender As Object, ByVal e As DataGridViewColumnEventArgs)
        Try
            If StateTSVariable.bGlobalInProgress = False AndAlso Me.Controls.Count = 2 Then
                Dim oTsData As StateTSData = CType(TSCB_StateTSData.ComboBox.SelectedValue, StateTSData)
                Select Case oTsData
                    Case StateTSData.CashFlow
                        Dim stDisplayCol As String = GetXml_KeyString(XmlDocReference, stKEY_STATETS_SETTING & stKEY_TSCASHFLOW & stKEY_COLUMN_SETTING, stTITLE_MESSAGE)
                        DGV_Set_DisplayColumnIndex(CType(Me.Controls(0), AdvancedDataGridView.TreeGridView).Columns, stDisplayCol)
                        SetXml_KeyValue(stKEY_STATETS_SETTING & stKEY_TSCASHFLOW & stKEY_COLUMN_SETTING, stDisplayCol, stTITLE_MESSAGE)
                    Case StateTSData.PaidGains
                        Dim stDisplayCol As String = GetXml_KeyString(XmlDocReference, stKEY_STATETS_SETTING & stKEY_TOTALRM & stKEY_COLUMN_SETTING, stTITLE_MESSAGE)
                        DGV_Set_DisplayColumnIndex(CType(Me.Controls(0), AdvancedDataGridView.TreeGridView).Columns, stDisplayCol)
                        SetXml_KeyValue(stKEY_STATETS_SETTING & stKEY_TOTALRM & stKEY_COLUMN_SETTING, stDisplayCol, stTITLE_MESSAGE)
                End Select
            End If

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, stTITLE_MESSAGE, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try

    End Sub

#End Region

#Region "MouseEvent"

    ''' <summary>
    ''' On losing focus, MultiSelect is turned off and back on. The final mode is unchanged, so the
    ''' toggle matters only for what turning multi-select off does to the current selection.
    ''' </summary>
    Private Sub CtrlMenu_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs)
        If Me.Controls.Count = 2 Then
            With CType(Me.Controls.Item(0), AdvancedDataGridView.TreeGridView)
                .MultiSelect = False
                .MultiSelect = True
            End With
        End If
    End Sub

    ''' <summary>
    ''' Clicking a first-column cell of a data row opens the account or security that the node
    ''' stands for; header clicks (RowIndex -1) are ignored. The grouping decides which level holds
    ''' which. GroupByAccountBySecurity puts accounts at level 2 and securities at 3,
    ''' GroupBySecurityByAccount the reverse, the two property groupings use levels 1 and 2, and
    ''' GroupByAccount and GroupBySecurity link only securities at level 2.
    ''' </summary>
    Private Sub TGV_CellContentClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs)
        Try
            If e.RowIndex <> -1 AndAlso e.ColumnIndex = CType(sender, DataGridView).Columns(0).Index Then
                Dim lvi As AdvancedDataGridView.TreeGridNode = CType(sender, AdvancedDataGridView.TreeGridView).GetNodeForRow(e.RowIndex)
                Dim ssStateTSTag As TSStateTag = CType(lvi.Tag, TSStateTag)
                Dim oGroup As StateTSGroupingBy = CType(TSCB_StateTSGroup.SelectedIndex, StateTSGroupingBy)
                Dim bClickOnAccount As Boolean = False
                Dim bClickOnSecurity As Boolean = False
                Select Case oGroup
                    Case StateTSGroupingBy.GroupByAccountBySecurity
                        Select Case lvi.Level
                            Case 2
                                bClickOnAccount = True
                            Case 3
                                bClickOnSecurity = True
                        End Select
                    Case StateTSGroupingBy.GroupBySecurityByAccount
                        Select Case lvi.Level
                            Case 2
                                bClickOnSecurity = True
                            Case 3
                                bClickOnAccount = True
                        End Select
                    Case StateTSGroupingBy.GroupByAccountProperty
                        Select Case lvi.Level
                            Case 1
                                bClickOnAccount = True
                            Case 2
                                bClickOnSecurity = True
                        End Select
                    Case StateTSGroupingBy.GroupBySecurityProperty
                        Select Case lvi.Level
                            Case 1
                                bClickOnSecurity = True
                            Case 2
                                bClickOnAccount = True
                        End Select
                    Case StateTSGroupingBy.GroupByAccount, StateTSGroupingBy.GroupBySecurity
                        Select Case lvi.Level
                            Case 2
                                bClickOnSecurity = True
                        End Select
                End Select

                ' Portfolio, total, bank and dynamic accounts open in the portfolio plugin, and
                ' reporting accounts in the reporting plugin; any other kind does nothing. The
                ' item key is the prefix, the account id and a closing separator.
                If bClickOnAccount Then
                    Select Case ssStateTSTag.strAccount.Kind
                        Case AType.PortfolioAccount, AType.TotalPortfolioAccount, AType.BankAccount1, AType.BankAccount2, AType.DynamicAccount
                            Select_PluginMain(stPLUGIN_UI_PORTFOLIO, True, stPLUGINITEM_PORTFOLIOACCOUNT & ssStateTSTag.strAccount.iIdAccount & stSEPARATOR_END_PARENTHESIS)
                        Case AType.ReportingAccount
                            Select_PluginMain(stPLUGIN_UI_REPORTING, True, stPLUGINITEM_PORTFOLIOACCOUNT & ssStateTSTag.strAccount.iIdAccount & stSEPARATOR_END_PARENTHESIS)
                    End Select
                End If

                ' Securities open in the portfolio-history plugin under a key built from the
                ' prefix, the fixed -3, an underscore separator and the security id.
                If bClickOnSecurity Then
                    Select_PluginMain(stPLUGIN_UI_PORTFOLIOHISTORY, True, stPLUGINITEM_PORTFOLIOSECURITY & -3 & stSEPARATOR_SEP_UNDERSCORE & ssStateTSTag.strSecurity.iIdSecurity & stSEPARATOR_END_PARENTHESIS)
                End If
            End If

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, stTITLE_MESSAGE, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' On hover, styles linkable first-column cells as links with a hand cursor, underline and the
    ''' link colour. The level rules cover both account and security levels despite the flag's name.
    ''' TGV_CellMouseLeave undoes exactly the same set of cells.
    ''' </summary>
    Private Sub TGV_CellMouseEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs)
        Try
            If e.RowIndex <> -1 AndAlso e.ColumnIndex = CType(sender, DataGridView).Columns(0).Index Then
                Dim lvi As AdvancedDataGridView.TreeGridNode = CType(sender, AdvancedDataGridView.TreeGridView).GetNodeForRow(e.RowIndex)

                Dim oGroup As StateTSGroupingBy = CType(TSCB_StateTSGroup.SelectedIndex, StateTSGroupingBy)
                Dim bClickOnAccount As Boolean = False
                Select Case oGroup
                    Case StateTSGroupingBy.GroupBySecurityByAccount, StateTSGroupingBy.GroupByAccountBySecurity
                        Select Case lvi.Level
                            Case 2, 3
                                bClickOnAccount = True
                        End Select
                    Case StateTSGroupingBy.GroupByAccountProperty, StateTSGroupingBy.GroupBySecurityProperty
                        Select Case lvi.Level
                            Case 1, 2
                                bClickOnAccount = True
                        End Select
                    Case StateTSGroupingBy.GroupByAccount, StateTSGroupingBy.GroupBySecurity
                        Select Case lvi.Level
                            Case 2
                                bClickOnAccount = True
                        End Select
                End Select
                If bClickOnAccount Then
                    CType(sender, DataGridView).Cursor = Cursors.Hand
                    CType(sender, DataGridView).Rows(e.RowIndex).Cells(e.ColumnIndex).Style.Font = Get_FontMainStyleAdd(FontStyle.Underline)
                    CType(sender, DataGridView).Rows(e.RowIndex).Cells(e.ColumnIndex).Style.ForeColor = GesFineColor.ColorLink
                End If
            End If

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, stTITLE_MESSAGE, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Restores the regular font, text colour and default cursor on the cells that
    ''' TGV_CellMouseEnter styled. Its level tests must match that method's, or a link style would
    ''' be left on cells the mouse has already left.
    ''' </summary>
    Private Sub TGV_CellMouseLeave(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs)
        Try
            If e.RowIndex <> -1 AndAlso e.ColumnIndex = CType(sender, DataGridView).Columns(0).Index Then

                Dim lvi As AdvancedDataGridView.TreeGridNode = CType(sender, AdvancedDataGridView.TreeGridView).GetNodeForRow(e.RowIndex)

                Dim oGroup As StateTSGroupingBy = CType(TSCB_StateTSGroup.SelectedIndex, StateTSGroupingBy)
                Dim bClickOnAccount As Boolean = False
                Select Case oGroup
                    Case StateTSGroupingBy.GroupBySecurityByAccount, StateTSGroupingBy.GroupByAccountBySecurity
                        Select Case lvi.Level
                            Case 2, 3
                                bClickOnAccount = True
                        End Select
                    Case StateTSGroupingBy.GroupByAccountProperty, StateTSGroupingBy.GroupBySecurityProperty
                        Select Case lvi.Level
                            Case 1, 2
                                bClickOnAccount = True
                        End Select
                    Case StateTSGroupingBy.GroupByAccount, StateTSGroupingBy.GroupBySecurity
                        Select Case lvi.Level
                            Case 2
                                bClickOnAccount = True
                        End Select
                End Select
                If bClickOnAccount Then
                    CType(sender, DataGridView).Rows(e.RowIndex).Cells(e.ColumnIndex).Style.Font = Get_FontMainStyleAdd(FontStyle.Regular)
                    CType(sender, DataGridView).Rows(e.RowIndex).Cells(e.ColumnIndex).Style.ForeColor = GesFineColor.ColorText
                    CType(sender, DataGridView).Cursor = Cursors.Default
                End If
            End If

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, stTITLE_MESSAGE, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

#End Region

#Region "Print"

    ''' <summary>
    ''' Before the print menu opens, puts the selected bookmark name into TSMI_PrintName unless the
    ''' text already starts with it. It then loads the printing profiles for the active result-board
    ''' item into the menu.
    ''' </summary>
    Private Sub DropDownOpening_Print(ByVal sender As Object, ByVal e As System.EventArgs)

        Try
            If stNameOfSelectedBookmark <> String.Empty AndAlso Not TSMI_PrintName.Text.StartsWith(stNameOfSelectedBookmark) Then TSMI_PrintName.Text = stNameOfSelectedBookmark

            Dim stPluginName As String = Run_FunctionStaticFromPlugin(Path.Combine(My.Application.Info.DirectoryPath, stFILE_PLUGIN_FINANCIALCALCULATION), stNAMESPACE_PLUGIN_ESXBASE, "ResultBoard_GetActiveListItemIdAndText", Nothing).ToString
            PrintingProfiles_LoadItem(TSMI_Print, stPluginName)
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, stTITLE_MESSAGE, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try

    End Sub

    ''' <summary>
    ''' Opens the plugin's printing-profile dialog with the grid's columns and the checked profile,
    ''' and needs a grid.
    ''' </summary>
    Private Sub Click_PrintProfile(ByVal sender As Object, ByVal e As System.EventArgs)

        Try
            If Me.Controls.Count = 2 Then
                Dim stPluginName As String = Run_FunctionStaticFromPlugin(Path.Combine(My.Application.Info.DirectoryPath, stFILE_PLUGIN_FINANCIALCALCULATION), stNAMESPACE_PLUGIN_ESXBASE, "ResultBoard_GetActiveListItemIdAndText", Nothing).ToString
                Dim stPluginDisplayName As String = Get_PluginNameDisplay(stPluginName)
                Run_SubStaticFromPlugin(Path.Combine(My.Application.Info.DirectoryPath, stFILE_PLUGIN_FINANCIALCALCULATION), stNAMESPACE_PLUGIN_FINANCIALCALCULATION, "PrintingProfiles_Load", Me.Handle, stPluginName, stPluginDisplayName, CType(Me.Controls(0), AdvancedDataGridView.TreeGridView).Columns, PrintingProfiles_GetItemChecked(TSMI_Print))
            End If
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, stTITLE_MESSAGE, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try


    End Sub

    ''' <summary>
    ''' Unlike preview and print, page setup does not need a grid.
    ''' </summary>
    Private Sub Click_PageSetup(ByVal sender As Object, ByVal e As System.EventArgs)

        Try
            oPrintGrid.PageSetup()
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, stTITLE_MESSAGE, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try

    End Sub

    ''' <summary>
    ''' Preview and print both title the output with TSMI_PrintName's trimmed text when it is set,
    ''' or otherwise with the display name of the active item. Both pass the grid together with the
    ''' checked printing profile.
    ''' </summary>
    Private Sub Click_PrintPreview(ByVal sender As Object, ByVal e As System.EventArgs)

        Try
            If Me.Controls.Count = 2 Then
                Dim stPluginName As String = Run_FunctionStaticFromPlugin(Path.Combine(My.Application.Info.DirectoryPath, stFILE_PLUGIN_FINANCIALCALCULATION), stNAMESPACE_PLUGIN_ESXBASE, "ResultBoard_GetActiveListItemIdAndText", Nothing).ToString
                Dim stPluginNameDisplay As String = Get_PluginNameDisplay(stPluginName)
                If TSMI_PrintName.Text <> String.Empty Then stPluginNameDisplay = TSMI_PrintName.Text.Trim
                oPrintGrid.PrintPreview(stPluginNameDisplay, New DataGridView() {CType(Me.Controls(0), AdvancedDataGridView.TreeGridView)}, DGVType.TreeGridView, PrintingProfiles_GetItemChecked(TSMI_Print), Nothing, Nothing)
            End If
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, stTITLE_MESSAGE, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try

    End Sub

    ''' <summary>
    ''' Same title rule and arguments as the preview, but sends the grid to the printer.
    ''' </summary>
    Private Sub Click_PrintRun(ByVal sender As Object, ByVal e As System.EventArgs)

        Try
            If Me.Controls.Count = 2 Then
                Dim stPluginName As String = Run_FunctionStaticFromPlugin(Path.Combine(My.Application.Info.DirectoryPath, stFILE_PLUGIN_FINANCIALCALCULATION), stNAMESPACE_PLUGIN_ESXBASE, "ResultBoard_GetActiveListItemIdAndText", Nothing).ToString
                Dim stPluginNameDisplay As String = Get_PluginNameDisplay(stPluginName)
                If TSMI_PrintName.Text <> String.Empty Then stPluginNameDisplay = TSMI_PrintName.Text.Trim
                oPrintGrid.PrintRun(stPluginNameDisplay, New DataGridView() {CType(Me.Controls(0), AdvancedDataGridView.TreeGridView)}, DGVType.TreeGridView, PrintingProfiles_GetItemChecked(TSMI_Print), Nothing, Nothing)
            End If
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, stTITLE_MESSAGE, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try


    End Sub


#End Region

End Class
