Imports GesFineBdd
Imports GesFineBdd.BddMod
Imports Xunit

''' <summary>The loan schedule (019): the loan ticked in the loan panel (036), shown month by month.</summary>
Public Class MainLoanTests
    Implements IDisposable

    ''' <summary>
    ''' oSelect is the loan panel that MainLoan reads the ticked loan from; it is shown first, so
    ''' oHosts(0) is its window and each test's own host is oHosts(1).
    ''' </summary>
    Private ReadOnly oSelect As New SelectLoan.PluginClass
    Private ReadOnly oPlugin As New MainLoan.PluginClass
    Private ReadOnly oHosts As New List(Of Form)

    ''' <summary>
    ''' Every test starts from a new database holding one loan, ticked in the loan panel.
    ''' </summary>
    Public Sub New()
        New_Database()
        Dim oParam As New ParametersSQL
        oParam.Add("@IdHolder", C_HOLDER, DbType.Int64)
        oParam.Add("@NameCrypted", Encrypt(C_HOLDER, "Car"), DbType.String)
        ' The tests read the values 6, 12 and 1200 as a yearly rate of 6 %, 12 months and 1200
        ' borrowed; the name is stored encrypted with the holder's id as key.
        Assert.True(ExecuteSQLNonQuery("INSERT INTO Ln VALUES(NULL, 0, 1, @IdHolder, 1, @NameCrypted, 6, 12, 1200, 0, 0, 0, NULL, NULL, NULL)", oConnection, False, False, True, oParam))
        ' Every loan mode row is ticked, so the single loan is the selected one.
        ExecuteSQLNonQuery("UPDATE T_LoanMode SET fSelect = 1", oConnection, False)
        ' The panel is registered under its key, so the plug-ins that look it up get this same
        ' instance.
        Set_PluginMade("SelectLoan", oSelect)
        oHosts.Add(Show_Plugin(oSelect))
        ' The panel loads first, so its tick state is in place before any MainLoan load.
        Quiet(Sub() oSelect.LoadDataAll(0))
    End Sub

    ''' <summary>
    ''' Host windows are disposed before the plug-in registry is reset.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        oHosts.ForEach(Sub(o) o.Dispose())
        Update_PluginReset()
    End Sub

    <Fact>
    Public Sub Load_ShowsTheScheduleOfTheTickedLoan()
        ' The plug-in the registry makes under its key, in a shown window (the main window's Shown stops at a hidden name).
        Dim oHosted As PluginUIInterface.IPlugin = Get_Plugin("MainLoan", True)
        Assert.IsType(Of MainLoan.PluginClass)(oHosted)
        oHosts.Add(Show_Plugin(oHosted))
        Quiet(Sub() oHosted.LoadDataAll(0))

        Dim oGrid As DataGridView = Find(Of DataGridView)(oHosts(1), "DGV_Loan")
        ' One grid row per month of the 12-month term.
        Assert.Equal(12, oGrid.Rows.Count)
        ' 1200 at 6 % a year over 12 months: an instalment of 103.28, the capital all repaid in the last month.
        Assert.Equal(FormatNumber_Transaction(103.28D, 2, 2, True), Find(Of TextBox)(oHosts(1), "TB_Loan_Pmt").Text)
        ' The accrued capital in the last row equals the full 1200 borrowed.
        Assert.Equal(FormatNumber_Transaction(1200D, 2, 2, True), oGrid.Rows(11).Cells("DGV_Loan_AccruedCapital").Value)
    End Sub

    <Fact>
    Public Sub FromMonth_ShowsTheCapitalAndInterestStillOwed()
        oHosts.Add(Show_Plugin(oPlugin))
        Quiet(Sub() oPlugin.LoadDataAll(0))

        Quiet(Sub() Find(Of NumericUpDown)(oHosts(1), "NUD_Loan_FromMonth").Value = 12)
        ' PPmt and IPmt at 0.005 (6 % / 12) for period 12 of 12 on -1200 give the last month's
        ' capital part 102.77 and interest 0.51, which together make the 103.28 instalment.
        Assert.Equal(FormatNumber_Transaction(CDec(PPmt(0.005, 12, 12, -1200)), 2, 2, True), Find(Of TextBox)(oHosts(1), "TB_Loan_RedemptionCost").Text)
        Assert.Equal(FormatNumber_Transaction(CDec(IPmt(0.005, 12, 12, -1200)), 2, 2, True), Find(Of TextBox)(oHosts(1), "TB_Loan_RemainingInterest").Text)
    End Sub

    <Fact>
    Public Sub Calculator_FromTheSearchButton_GivesTheAmountTheMonthsAndTheRate()
        oHosts.Add(Show_Plugin(oPlugin))
        Quiet(Sub() oPlugin.LoadDataAll(0))
        ' The calculator's controls carry the names its designer gives them (rate _1Z28, months _1Z2A, instalment
        ' _1Z2D, amount borrowed _1Z3B, kind _6T3; results: amount __4C, months _62K, rate _2E2).
        Dim oCalculator As MainLoan.LoanForm = Nothing
        ' The calculator is closed in Finally, so a failed assertion cannot leave a second
        ' LoanForm open for the next test's Single.
        Try
            Quiet(Sub()
                      Find(Of ToolStrip)(oHosts(1), "Tool_Loan").Items("Btn_Loan_Search").PerformClick()
                      oCalculator = Application.OpenForms.OfType(Of MainLoan.LoanForm).Single
                      Find(Of NumericUpDown)(oCalculator, "_1Z28").Value = 12
                      Find(Of NumericUpDown)(oCalculator, "_1Z2A").Value = 12
                      Find(Of NumericUpDown)(oCalculator, "_1Z2D").Value = 100
                  End Sub)
            ' 12 payments of 100 at 1 % a month, due at the beginning of the month (the calculator's first kind): 1136.76;
            ' due at the end of the month: 100 x (1 - 1.01^-12) / 0.01 = 1125.51.
            Assert.Equal(FormatNumber_Transaction(1136.76D, 2, 2, True, False), Find(Of TextBox)(oCalculator, "__4C").Text)
            ' Changing the kind alone recomputes the amount from the same rate, count and
            ' instalment.
            Quiet(Sub() Find(Of ComboBox)(oCalculator, "_6T3").SelectedValue = CInt(LnInstalmentType.Ordinary_due_Annuity))
            Assert.Equal(FormatNumber_Transaction(1125.51D, 2, 2, True, False), Find(Of TextBox)(oCalculator, "__4C").Text)

            ' The amount borrowed known, the rate comes back: 12 % a year.
            Quiet(Sub() Find(Of NumericUpDown)(oCalculator, "_1Z3B").Value = 1125.51D)
            Assert.Equal(FormatNumber_Transaction(12D, 2, 2, True, False) & "%", Find(Of TextBox)(oCalculator, "_2E2").Text)
            ' The count of months is worked out again as 12 from the amount, the instalment and
            ' the rate.
            Assert.Equal("12", Find(Of TextBox)(oCalculator, "_62K").Text)
        Finally
            If oCalculator IsNot Nothing Then oCalculator.Close()
        End Try
    End Sub

    <Fact>
    Public Sub Calculator_WhileThePaymentIsTypedBelowTheMonthlyInterest_LeavesTheMonthsBlank_ThenGivesThem()
        oHosts.Add(Show_Plugin(oPlugin))
        Quiet(Sub() oPlugin.LoadDataAll(0))
        Dim oCalculator As MainLoan.LoanForm = Nothing
        Try
            Quiet(Sub()
                      Find(Of ToolStrip)(oHosts(1), "Tool_Loan").Items("Btn_Loan_Search").PerformClick()
                      oCalculator = Application.OpenForms.OfType(Of MainLoan.LoanForm).Single
                      ' The kind is set first, so every later value is computed with end-of-month
                      ' payments.
                      Find(Of ComboBox)(oCalculator, "_6T3").SelectedValue = CInt(LnInstalmentType.Ordinary_due_Annuity)
                      Find(Of NumericUpDown)(oCalculator, "_1Z28").Value = 12
                      Find(Of NumericUpDown)(oCalculator, "_1Z2A").Value = 12
                      Find(Of NumericUpDown)(oCalculator, "_1Z3B").Value = 1125.51D
                      ' Typed 1, 10: below the 11.26 of interest a month on 1125.51 at 12 % a year, no count of months.
                      Find(Of NumericUpDown)(oCalculator, "_1Z2D").Value = 1
                      Find(Of NumericUpDown)(oCalculator, "_1Z2D").Value = 10
                  End Sub)
            ' A payment no larger than the monthly interest never repays the capital, so the
            ' months box stays empty.
            Assert.Equal(String.Empty, Find(Of TextBox)(oCalculator, "_62K").Text)

            ' Typed 100: 12 months, at 12 % a year.
            Quiet(Sub() Find(Of NumericUpDown)(oCalculator, "_1Z2D").Value = 100)
            ' With 100 the months and the rate are filled again.
            Assert.Equal("12", Find(Of TextBox)(oCalculator, "_62K").Text)
            Assert.Equal(FormatNumber_Transaction(12D, 2, 2, True, False) & "%", Find(Of TextBox)(oCalculator, "_2E2").Text)
        Finally
            If oCalculator IsNot Nothing Then oCalculator.Close()
        End Try
    End Sub

    <Fact>
    Public Sub LoanWithAStoredRedemptionMonth_ShowsItsOwnFigures_AfterALoanWithTheSameMonth()
        ' A second loan of 2400, both with the redemption month 6 stored.
        Dim oParam As New ParametersSQL
        oParam.Add("@IdHolder", C_HOLDER, DbType.Int64)
        oParam.Add("@NameCrypted", Encrypt(C_HOLDER, "House"), DbType.String)
        Assert.True(ExecuteSQLNonQuery("INSERT INTO Ln VALUES(NULL, 0, 1, @IdHolder, 2, @NameCrypted, 6, 12, 2400, 0, 0, 0, NULL, NULL, NULL)", oConnection, False, False, True, oParam))
        ' With no WHERE clause, both loans get redemption month 6.
        ExecuteSQLNonQuery("UPDATE T_Loan SET iRedemptionFrom = 6", oConnection, False)
        Dim Tick = Sub(dcPV As Decimal)
                       ' The comparison gives 1 only for the loan with that amount and 0 for the
                       ' other, so exactly one loan is ticked; the panel reloads before the
                       ' schedule so the schedule reads the new tick.
                       ExecuteSQLNonQuery("UPDATE T_LoanMode SET fSelect = (iIdLoan = (SELECT iIdLoan FROM T_Loan WHERE dcPV = " & CInt(dcPV) & "))", oConnection, False)
                       Quiet(Sub() oSelect.LoadDataAll(0))
                       Quiet(Sub() oPlugin.LoadDataAll(0))
                   End Sub
        ' Range(6, 7) yields months 6 to 12, so Owed is the capital still due from month 6 on,
        ' summed with PPmt on the given amount.
        Dim Owed = Function(dcPV As Decimal) FormatNumber_Transaction(Enumerable.Range(6, 7).Sum(Function(m) CDec(PPmt(0.005, m, 12, -dcPV))), 2, 2, True)
        oHosts.Add(Show_Plugin(oPlugin))

        ' The 2400 loan comes after a loan with the same stored month, so the figure must follow
        ' the loan that is ticked, not the redemption month left unchanged.
        Tick(1200D)
        Assert.Equal(Owed(1200D), Find(Of TextBox)(oHosts(1), "TB_Loan_RedemptionCost").Text)
        Tick(2400D)
        Assert.Equal(Owed(2400D), Find(Of TextBox)(oHosts(1), "TB_Loan_RedemptionCost").Text)
    End Sub

    <Fact>
    Public Sub ColumnReset_PutsTheMovedColumnBack()
        oHosts.Add(Show_Plugin(oPlugin))
        Quiet(Sub() oPlugin.LoadDataAll(0))
        Dim oGrid As DataGridView = Find(Of DataGridView)(oHosts(1), "DGV_Loan")
        ' Columns are listed by DisplayIndex, the order shown on screen, not by their index in the
        ' collection.
        Dim Order = Function() String.Join(",", oGrid.Columns.Cast(Of DataGridViewColumn).OrderBy(Function(c) c.DisplayIndex).Select(Function(c) c.Name))
        Dim stDefault As String = Order()

        ' Moving the first column to display position 2 changes the order.
        Quiet(Sub() oGrid.Columns(0).DisplayIndex = 2)
        Assert.NotEqual(stDefault, Order())

        Dim oColumnMenu As ToolStripDropDownItem = CType(Find(Of ToolStrip)(oHosts(1), "Tool_Loan").Items("TSMI_Loan_Column"), ToolStripDropDownItem)
        ' The reset entry restores the column order recorded before the move.
        Quiet(Sub() oColumnMenu.DropDownItems("TSMI_Loan_ColumnReset").PerformClick())
        Assert.Equal(stDefault, Order())
    End Sub

End Class
