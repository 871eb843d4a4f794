' Works out and shows balances for the account-book form's current account. GetAccountBalances
' queries the database for two totals, a pointed-only balance and a balance dated up to today.
' CheckBalanceAndFillSummary uses those totals, when bReadAccountBalances allows, to check a
' user-entered amount kept in a status label's Tag. It then fills the summary grid from the
' pointed and unpointed sums of the two account-book tables in oDataSetMain. SaveBalanceFormula
' sends a text built from dcFormulaValues to the plugin, and GetBalanceDisplayAccount sums a
' filtered subset of both tables. Every method catches its own exceptions and shows them in a
' dialog instead of passing them to the caller.
Imports System.Data.SQLite
Imports GesFineBdd.BddMod

Imports GesFineBdd
Imports GesFine.GlobalsConst
Imports GesFineMsg

Partial Public Class F_ABM
    Inherits Form

#Region "Attribut"

    ''' <summary>
    ''' When True, CheckBalanceAndFillSummary calls GetAccountBalances, writes both totals into its
    ''' ByRef arguments and uses the pointed balance as the default for the date check. When False,
    ''' those arguments keep the caller's values and that default stays 0.
    ''' </summary>
    Private bReadAccountBalances As Boolean
    ''' <summary>
    ''' Filled outside this file. SaveBalanceFormula reads it by index without checking its length,
    ''' so a Nothing or short array ends in the catch block and nothing is sent to the plugin.
    ''' </summary>
    Private dcFormulaValues() As Decimal

#End Region

#Region "Methods"
    ''' <summary>
    ''' Builds the formula text from dcFormulaValues and hands it to the plugin. The plugin first saves it and
    ''' then reloads the state, so the reload sees what was just saved.
    ''' </summary>
    Private Sub SaveBalanceFormula()
        Try
            ' dcFormulaValues must hold at least five values. Indexes 0 and 1 fill the format string, and
            ' indexes 2 to 4 are amounts formatted with the book's decimal settings.
            Dim sParamFormulaDetailBank As String = BddMod.SpaceEx(1) & String.Format(oRM.GetString(GesFine.GlobalsConst.cDef_ValueFourString), dcFormulaValues(0), dcFormulaValues(1)) & BddMod.SpaceEx(5) & _
                                                                        oRM.GetString(GesFine.GlobalsConst.cDef_ValueFivestring) & BddMod.SpaceEx(1) & c_DefToolTip & _
                                                                        BddMod.SpaceEx(1) & BddMod.FormatNumber_Transaction(dcFormulaValues(2), AccountBookSetting.A_NbDecimalMax, AccountBookSetting.A_NbDecimalDisplay, True, False) & _
                                                                        BddMod.SpaceEx(5) & oRM.GetString(GesFine.GlobalsConst.cDef_Value2_String) & BddMod.SpaceEx(1) & c_DefToolTip & BddMod.SpaceEx(1) & _
                                                                        BddMod.FormatNumber_Transaction(dcFormulaValues(3), AccountBookSetting.A_NbDecimalMax, AccountBookSetting.A_NbDecimalDisplay, True, False) & _
                                                                        BddMod.SpaceEx(5) & oRM.GetString(GesFine.GlobalsConst.cDef_Value3_String) & _
                                                                        BddMod.SpaceEx(1) & c_DefToolTip & BddMod.SpaceEx(1) & _
                                                                        BddMod.FormatNumber_Transaction(dcFormulaValues(4), AccountBookSetting.A_NbDecimalMax, AccountBookSetting.A_NbDecimalDisplay, True, False)

            ' Passed as the third argument of the save call and always empty here.
            Dim sParamMethodBank As String = String.Empty

            'Module save state
            Run_SubStaticFromPlugin(IO.Path.Combine(My.Application.Info.DirectoryPath, GlobalsMain.Plugin_Module), _
                                    GlobalsMain.F_ABM, _
                                    GlobalsMain.M_SaveState, _
                                    New Object() {GesFinal.C_Save_Formula, _
                                    sParamFormulaDetailBank, _
                                    sParamMethodBank})

            'Get State module 
            Run_SubStaticFromPlugin(IO.Path.Combine(My.Application.Info.DirectoryPath, GlobalsMain.Plugin_Module), _
                                    GlobalsMain.F_ABM, _
                                    GlobalsMain.M_GetState, New Object() {True})

        Catch ex As Exception
            ' A failure at any step, including the save call, skips the reload, shows the message
            ' with its stack trace, and returns normally to the caller.
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, GesFinal.C_Save_Formula, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Refreshes the check-balance status labels and the summary grid for the displayed account.
    ''' When bReadAccountBalances is True, it also returns the pointed balance and the balance up to
    ''' today through the ByRef arguments.
    ''' </summary>
    Private Sub CheckBalanceAndFillSummary(ByVal bank As AccountHolder, ByRef aOriginalSumBalance As Decimal, ByRef aOriginalSumForecast As Decimal)
        Try
            Dim dcAmountOutFinal As Decimal
            Dim dcAmountInFinal As Decimal
            Dim dcAmountOut_Statistic As Decimal
            Dim dcAmountIn_Statistic As Decimal

            'Get id Account displayed
            Dim iIdAccount As Integer = CInt(Run_FunctionStaticFromPlugin(IO.Path.Combine(IO.Path.Combine(My.Application.Info.DirectoryPath, Plugin_Module_Account), _
                                                                                          Module_Account), _
                                                                     M_GetCurrentAccount, _
                                                                     C_DefaultFunctionReturn, _
                                                                     Nothing))
            ' The plugin returns the displayed account's id as an Object, and CInt turns Nothing
            ' into 0. The two-element array starts as zeros and is replaced only when the balances
            ' are read.
            Dim aForecast(1) As Decimal
            'Get decimal to save current state 
            If bReadAccountBalances = True Then
                aForecast = GetAccountBalances(iIdAccount)
                aOriginalSumBalance = aForecast(0)
                aOriginalSumForecast = aForecast(1)
            End If

            ' The date check runs only for a single-account book, and only when the bank's check
            ' balance is validated or it has no account id (0). Otherwise the status labels keep
            ' their previous content and only the grid below is refreshed.
            If Not (AccountBookSetting.EnableMultiAccount) Then
                If bank.bValidatedCheckBalance OrElse bank.iIdAccount = 0 Then
                    'Compare Date
                    Dim oCompare As TCCompare = CType(tssl_CurrentLineBeingProcessed.Tag, TCCompare)
                    ' The comparison date and amount come from the status label's Tag. If
                    ' TCCompare is a structure, the cast yields a copy, so each branch writes
                    ' oCompare back to the Tag to keep its changes.
                    If Not oCompare.bInputOK Then
                        ' For invalid input, the label shows the empty icon and a neutral text,
                        ' and the detail label and its tooltip are cleared. dcGap keeps its
                        ' previous value.
                        oCompare.bCompareOK = False
                        tssl_CurrentLineBeingProcessed.Tag = oCompare
                        tssl_MessageInformationComparedAmountRealBefore.Image = oIcon.ImageList_generic.Images(c_imgEmpty)
                        tssl_MessageInformationComparedAmountRealBefore.Text = oRM.GetString(GesFine.GlobalsConst.cDef_Value2_String)
                        tssl_CurrentLineBeingProcessed.Image = oIcon.ImageList_generic.Images(c_imgEmpty)
                        tssl_CurrentLineBeingProcessed.Text = oRM.GetString(GesFine.GlobalsConst.cDef_Value2_String)
                        tssl_InformationComparedAmoutRealAfter.Text = String.Empty
                        tssl_InformationComparedAmoutRealAfter.ToolTipText = tssl_InformationComparedAmoutRealAfter.Text
                    Else
                        ' When the pointed entries are already validated, no query is run and the
                        ' balance from the earlier lookup is reused. If bReadAccountBalances is False, that lookup
                        ' never ran, so this value stays at 0.
                        Dim dcACR_Historical As Decimal = aForecast(0)
                        If Not bank.bValidatedCheckPointed Then
                            ' This query is built like the real-balance query in GetAccountBalances(Integer), with
                            ' an extra upper date bound at the comparison date.
                            Dim strSql As String = c_b_DeletingNothing & _
                                                    GetXml_KeyInteger(XmlDocReference, XMLTagRoot_0, String.Empty) & _
                                                    c_e_DeletingNothing_a_DeletingNothing & c_o_dbAccount & c_in & iIdAccount & _
                                                    c_e_DeletingNothing_a_DeletingNothing & c_As & Get_BoolToSQL(True) & _
                                                    c_e_DeletingNothing_a_DeletingNothing & C_PointedAccountBook & Get_BoolToSQL(True) & _
                                                    c_e_DeletingNothing_a_DeletingNothing & c_And & c_o_dbDate & c_Le & _
                                                    FormatDate_DateToBdd(oCompare.dDateCompare) & c_e_DeletingNothing_a_DeletingNothing & _
                                                    c_Q
                            Dim oResult As Object = Nothing
                            ' If the scalar comes back as DBNull, CDec throws and the catch block
                            ' reports it, leaving the status labels unchanged.
                            ExecuteSQLScalar(strSql, oConnection, oResult, True, Nothing, String.Empty)
                            dcACR_Historical = CDec(oResult)

                        End If

                        ' Only the stored balance is rounded, to A_NbDecimalMax places, before
                        ' being compared with the entered amount. For example, with 2 places,
                        ' 100.004 rounds to 100.00 and matches an entered 100.00, so the gap is
                        ' set to 0.
                        If Math.Round(dcACR_Historical, AccountBookSetting.A_NbDecimalMax) = oCompare.dcAmountCompare Then
                            tssl_MessageInformationComparedAmountRealBefore.Image = oIcon.ImageList_generic.Images(c_imgBalanceOK)
                            tssl_MessageInformationComparedAmountRealBefore.Text = oRM.GetString(GesFine.GlobalsConst.cDef_Value3_String)
                            tssl_CurrentLineBeingProcessed.Image = oIcon.ImageList_generic.Images(c_imgBalanceOK)
                            tssl_CurrentLineBeingProcessed.Text = oRM.GetString(GesFine.GlobalsConst.cDef_Value3_String)
                            oCompare.bCompareOK = True
                            oCompare.dcGap = 0
                            tssl_CurrentLineBeingProcessed.Tag = oCompare
                        Else
                            tssl_MessageInformationComparedAmountRealBefore.Image = oIcon.ImageList_generic.Images(c_imgBalanceNOK)
                            tssl_MessageInformationComparedAmountRealBefore.Text = oRM.GetString(GesFine.GlobalsConst.cDef_Value7_String)
                            tssl_CurrentLineBeingProcessed.Image = oIcon.ImageList_generic.Images(c_imgBalanceNOK)
                            tssl_CurrentLineBeingProcessed.Text = oRM.GetString(GesFine.GlobalsConst.cDef_Value7_String)
                            oCompare.bCompareOK = False
                            ' The gap is the entered amount minus the stored balance, rounded
                            ' after the subtraction. For example, an entered 150.00 against a
                            ' balance of 120.50 gives 29.50, and a negative gap means the stored
                            ' balance is higher.
                            oCompare.dcGap = Math.Round(oCompare.dcAmountCompare - dcACR_Historical, AccountBookSetting.A_NbDecimalMax)
                            tssl_CurrentLineBeingProcessed.Tag = oCompare
                        End If
                        ' The label and its tooltip carry the same date, amount and gap. The label
                        ' separates the gap with three spaces, while the tooltip puts it on a new
                        ' line.
                        tssl_InformationComparedAmoutRealAfter.Text = oRM.GetString(GesFine.GlobalsConst.cDef_ValueEightString) & SpaceEx(1) & oCompare.dDateCompare.ToShortDateString & SpaceEx(1) & oRM.GetString(GesFine.GlobalsConst.cDef_ValueNineString) & SpaceEx(1) & FormatNumber_Transaction(oCompare.dcAmountCompare, AccountBookSetting.A_NbDecimalMax, AccountBookSetting.A_NbDecimalDisplay, True, False) & SpaceEx(3) & oRM.GetString(c_DefToolTip) & SpaceEx(1) & FormatNumber_Transaction(oCompare.dcGap, AccountBookSetting.A_NbDecimalMax, AccountBookSetting.A_NbDecimalDisplay, True, False)
                        tssl_InformationComparedAmoutRealAfter.ToolTipText = oRM.GetString(GesFine.GlobalsConst.cDef_ValueEightString) & SpaceEx(1) & oCompare.dDateCompare.ToShortDateString & SpaceEx(1) & oRM.GetString(GesFine.GlobalsConst.cDef_ValueNineString) & SpaceEx(1) & FormatNumber_Transaction(oCompare.dcAmountCompare, AccountBookSetting.A_NbDecimalMax, AccountBookSetting.A_NbDecimalDisplay, True, False) & Environment.NewLine & oRM.GetString(c_DefToolTip) & SpaceEx(1) & FormatNumber_Transaction(oCompare.dcGap, AccountBookSetting.A_NbDecimalMax, AccountBookSetting.A_NbDecimalDisplay, True, False)
                    End If
                End If
            End If

            ' Amounts are split by the pointed flag, not by their sign. Pointed rows go to the
            ' "In" sum and unpointed rows to the "Out" sum. A DBNull in either column makes CBool
            ' or CDec throw, which ends in the catch block.
            dcAmountIn_Statistic = 0
            dcAmountOut_Statistic = 0
            'Calculate Balance and Forecast
            For Each drAD_NoDisplayedAsChild As DataRow In oDataSetMain.Tables(TABLE_ACCOUNTBOOK).Rows
                If CBool(drAD_NoDisplayedAsChild(c_Pointed)) Then
                    dcAmountIn_Statistic += CDec(drAD_NoDisplayedAsChild(C_AmountTableAccountBook))
                Else
                    dcAmountOut_Statistic += CDec(drAD_NoDisplayedAsChild(C_AmountTableAccountBook))
                End If
            Next

            ' The same split is applied to the forecast table, and its results fill grid row 2
            ' below.
            dcAmountInFinal = 0
            dcAmountOutFinal = 0
            'Calculate Balance and Forecast
            For Each drAD_NoDisplayedAsChild As DataRow In oDataSetMain.Tables(TABLE_ACCOUNTBOOK_FORECAST).Rows
                If CBool(drAD_NoDisplayedAsChild(c_Pointed)) Then
                    dcAmountInFinal += CDec(drAD_NoDisplayedAsChild(C_AmountTableAccountBook))
                Else
                    dcAmountOutFinal += CDec(drAD_NoDisplayedAsChild(C_AmountTableAccountBook))
                End If
            Next
            'Balance now
            DGV_CellForecolor(dgv_BilanFluxTresoMoisEnCours, 1, 4, dcAmountIn_Statistic, AccountBookSetting.A_NbDecimalMax)
            ' The grid needs at least four rows and six columns. Row 1 holds the account-book
            ' table, row 2 the forecast table and row 3 their sum, with column 4 for pointed and
            ' column 5 for unpointed amounts. DGV_CellForecolor gets the raw decimal before the
            ' value is formatted.
            dgv_BilanFluxTresoMoisEnCours.Rows(1).Cells(4).Value = FormatNumber_Transaction(dcAmountIn_Statistic, AccountBookSetting.A_NbDecimalMax, AccountBookSetting.A_NbDecimalDisplay, True, False)
            DGV_CellForecolor(dgv_BilanFluxTresoMoisEnCours, 1, 5, dcAmountOut_Statistic, AccountBookSetting.A_NbDecimalMax)
            dgv_BilanFluxTresoMoisEnCours.Rows(1).Cells(5).Value = FormatNumber_Transaction(dcAmountOut_Statistic, AccountBookSetting.A_NbDecimalMax, AccountBookSetting.A_NbDecimalDisplay, True, False)

            'Balance Forecast
            DGV_CellForecolor(dgv_BilanFluxTresoMoisEnCours, 2, 4, dcAmountInFinal, AccountBookSetting.A_NbDecimalMax)
            dgv_BilanFluxTresoMoisEnCours.Rows(2).Cells(4).Value = FormatNumber_Transaction(dcAmountInFinal, AccountBookSetting.A_NbDecimalMax, AccountBookSetting.A_NbDecimalDisplay, True, False)
            DGV_CellForecolor(dgv_BilanFluxTresoMoisEnCours, 2, 5, dcAmountOutFinal, AccountBookSetting.A_NbDecimalMax)
            dgv_BilanFluxTresoMoisEnCours.Rows(2).Cells(5).Value = FormatNumber_Transaction(dcAmountOutFinal, AccountBookSetting.A_NbDecimalMax, AccountBookSetting.A_NbDecimalDisplay, True, False)

            'Total account book
            DGV_CellForecolor(dgv_BilanFluxTresoMoisEnCours, 3, 4, dcAmountIn_Statistic + dcAmountInFinal, AccountBookSetting.A_NbDecimalMax)
            ' Row 3 adds the two tables per column. For example, pointed 300 and unpointed -50 in
            ' the account book, plus unpointed -20 in the forecast, give 300 in column 4 and -70
            ' in column 5.
            dgv_BilanFluxTresoMoisEnCours.Rows(3).Cells(4).Value = FormatNumber_Transaction(dcAmountIn_Statistic + dcAmountInFinal, AccountBookSetting.A_NbDecimalMax, AccountBookSetting.A_NbDecimalDisplay, True, False)
            DGV_CellForecolor(dgv_BilanFluxTresoMoisEnCours, 3, 5, dcAmountOut_Statistic + dcAmountOutFinal, AccountBookSetting.A_NbDecimalMax)
            dgv_BilanFluxTresoMoisEnCours.Rows(3).Cells(5).Value = FormatNumber_Transaction(dcAmountOut_Statistic + dcAmountOutFinal, AccountBookSetting.A_NbDecimalMax, AccountBookSetting.A_NbDecimalDisplay, True, False)

        Catch ex As Exception
            ' An error stops the refresh where it happened, so grid cells set before the failure
            ' keep their new values and the rest keep their old ones.
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, GesFinal.C_Save_Formula, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Returns a two-element array for the given account. Index 0 is the sum from the query
    ''' restricted to pointed entries, and index 1 is the sum from the query bounded by today's
    ''' date. CheckBalanceAndFillSummary reads both in that order.
    ''' </summary>
    Private Function GetAccountBalances(ByVal iIdAccount As Integer) As Decimal()
        Dim aResult(1) As Decimal

        Try
            Dim strSql As String = String.Empty

            ' First query with no date bound, counting only pointed entries. The account id is
            ' concatenated as an integer.
            strSql = c_b_DeletingNothing & GetXml_KeyInteger(XmlDocReference, XMLTagRoot_0, String.Empty) & _
                                            c_e_DeletingNothing_a_DeletingNothing & c_o_dbAccount & c_in & iIdAccount & _
                                            c_e_DeletingNothing_a_DeletingNothing & c_As & Get_BoolToSQL(True) & _
                                            c_e_DeletingNothing_a_DeletingNothing & C_PointedAccountBook & Get_BoolToSQL(True) & _
                                            c_e_DeletingNothing_a_DeletingNothing & c_Q

            Dim oResult As Object = Nothing

            'Get REAL ACCOUNT BALANCE
            ExecuteSQLScalar(strSql, oConnection, oResult, True, Nothing, String.Empty)
            ' CDec throws if the scalar is DBNull, which skips the second query and leaves index 1
            ' at 0.
            aResult(0) = CDec(oResult)

            'Get FORECASTED ACCOUNT BALANCE
            strSql = c_b_DeletingNothing & GetXml_KeyInteger(XmlDocReference, XMLTagRoot_0, String.Empty) & _
                                            c_e_DeletingNothing_a_DeletingNothing & c_o_dbAccount & c_in & iIdAccount & _
                                            c_e_DeletingNothing_a_DeletingNothing & c_As & Get_BoolToSQL(True) & _
                                            c_e_DeletingNothing_a_DeletingNothing & c_And & c_o_dbDate & c_Le & FormatDate_DateToBdd(Date.Today) & _
                                            c_e_DeletingNothing_a_DeletingNothing & c_Q

            ' Second query with no pointed condition, limited to dates on or before Date.Today as
            ' formatted by FormatDate_DateToBdd. The same oResult variable is reused.
            ExecuteSQLScalar(strSql, oConnection, oResult, True, Nothing, String.Empty)
            aResult(1) = CDec(oResult)

            Return aResult
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, GesFinal.C_Save_Formula, MessageBoxButtons.OK, MessageBoxIcon.None)
            ' After an error the array is still returned, holding whichever totals were read
            ' before the failure and 0 for the rest, so callers cannot tell a failed read from a
            ' zero balance.
            Return aResult
        End Try
    End Function

    ''' <summary>
    ''' Returns the sum of the amount expression over the filtered rows of both account-book tables.
    ''' It reads only oDataSetMain and runs no database query.
    ''' </summary>
    Private Function GetBalanceDisplayAccount() As Decimal
        Try
            Dim dcBalanceDisplayAccount As Decimal = CDec(0)
            ' The same filter is applied to both tables. The names are swapped relative to the
            ' tables: oForecasted reads TABLE_ACCOUNTBOOK and oReal reads
            ' TABLE_ACCOUNTBOOK_FORECAST.
            Dim oForecasted As Object = oDataSetMain.Tables(TABLE_ACCOUNTBOOK).Compute(SumAmounTable, c_HiddenLine & c_Le & CStr(True))
            Dim oReal As Object = oDataSetMain.Tables(TABLE_ACCOUNTBOOK_FORECAST).Compute(SumAmounTable, c_HiddenLine & c_Le & CStr(True))
            ' DataTable.Compute returns DBNull when no rows match, so each table adds nothing in
            ' that case. For example, 250.00 from the first table and no matching rows in the
            ' second returns 250.00.
            If oForecasted IsNot DBNull.Value Then
                dcBalanceDisplayAccount = CDec(oForecasted)

            End If
            If oReal IsNot DBNull.Value Then
                dcBalanceDisplayAccount += CDec(oReal)
            End If
            Return dcBalanceDisplayAccount

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, GesFinal.C_Save_Formula, MessageBoxButtons.OK, MessageBoxIcon.None)
            ' An error returns 0, the same value as two empty tables.
            Return 0
        End Try
    End Function
#End Region
End Class
