Imports GesFineBdd.BddMod
Imports Xunit

''' <summary>
''' The class has no teardown of its own: each test builds a fresh database through New_RateDatabase
''' or New_Database and disposes or closes every form it opens.
''' </summary>
Public Class MainCurrencyTests

    ''' <summary>A new database managing EUR and USD, with USD rates (units for 1 EUR) 1, 2 and 3 days ago.</summary>
    Private Shared Sub New_RateDatabase(ByVal adbUSD As Double())
        ' A fresh database per call, so the rates and currencies below are the only ones the tests
        ' see.
        SelectFixture.New_Database()
        For Each stCurrency As String In New String() {"EUR", "USD"}
            Assert.True(ExecuteSQLNonQuery("INSERT INTO TableCurrencyManaged (id_cy) VALUES ('" & stCurrency & "')", oConnection, False, False))
        Next
        ' i = 0 stores adbUSD(0) at yesterday and i = 1 at two days ago, so the first array value
        ' is always the newest rate; {1.25, 1.1, 1.0} gives 1.25 yesterday, 1.1 two days ago and
        ' 1.0 three days ago.
        For i As Integer = 0 To adbUSD.Length - 1
            ' Add_CurrencyValue hands back the currency id it saved, and the assertion checks that
            ' each insert went through.
            Assert.Equal("USD", Add_CurrencyValue(New CurrencyValue With {.stIdCurrency = "USD", .dDate = Date.Today.AddDays(-1 - i), .dbValue = adbUSD(i)}, False))
        Next
        ' After this call the delete-all test expects rows for EUR in CurrencyValue, and it checks
        ' that those rows survive.
        Add_CurrencyEURValueMissing(oConnection, oDataSetMain)
        ' The swap test expects its inverted rates 0.8 and 1/1.1 with five decimals.
        SetXml_KeyValue("PrecisionValue", 5)
    End Sub

    ''' <summary>The rate form as the plug-in builds it (graph toolbar in the parameters panel), loaded for stCurrency in stDefault over the last month.</summary>
    Private Shared Function Show_Rates(ByVal oHost As Form, ByVal stCurrency As String, ByVal stDefault As String) As MainCurrency.F_CurM
        ' Settings are written under the MainCurrency section: the currency shown, the currency it
        ' is quoted in, and a period from one month ago to today that covers rates one to three
        ' days old.
        SetXml_KeyValue("Currency", stCurrency, "MainCurrency")
        SetXml_KeyValue("Currency_Default", stDefault, "MainCurrency")
        SetXml_KeyValue("Period_DateMin", CInt(CalendarDateMinFromDateMax.OneMonth), "MainCurrency")
        SetXml_KeyValue("Period_DateMax", CInt(CalendarDateMaxFromToday.Today), "MainCurrency")
        ' These shared settings are blanked so each test starts from the XML keys just written.
        MainCurrency.CurrencySetting.Currency = String.Empty
        MainCurrency.CurrencySetting.CurrencyDefault = String.Empty
        ' TopLevel must be False before a Form can be added to another control's Controls
        ' collection; WinForms refuses a top-level control as a child.
        Dim oRates As New MainCurrency.F_CurM With {.TopLevel = False, .FormBorderStyle = FormBorderStyle.None, .Dock = DockStyle.Fill}
        oHost.Size = New Size(900, 600)
        oHost.Controls.Add(oRates)
        ' The graph toolbar is attached before the handler, translation and presentation calls
        ' run, in the same panel the plug-in uses.
        oRates.oToolGraph = New ToolGraph.ToolGraphEx With {.Height = 25, .Dock = DockStyle.Bottom}
        SelectFixture.Find(Of SplitContainer)(oRates, "GraphSplit").Panel1.Controls.Add(oRates.oToolGraph)
        oRates.Handler_F_CurM()
        oRates.Translate_F_CurM(oRates)
        oRates.Presentation_F_CurM(oRates)
        ' Both forms are shown and pending messages pumped so the window handles exist;
        ' Control.Invoke needs a created handle.
        oRates.Show()
        oHost.Show()
        Application.DoEvents()
        ' Parameters are loaded before the main data, each through the form's own delegate on its
        ' thread; any dialog raised during the load fails the assertion.
        Assert.Empty(RunClosingDialogs(Sub()
                                           oRates.Invoke(oRates.LoadParameterDelegate)
                                           oRates.Invoke(oRates.LoadMainDelegate, RefreshType.All)
                                       End Sub))
        Return oRates
    End Function

    Private Shared Function Values(ByVal oRates As MainCurrency.F_CurM) As String()
        Dim oGrid As DataGridView = SelectFixture.Find(Of DataGridView)(oRates, "CurrencyGrid")
        ' FormattedValue gives the text as the grid displays it, so the expected values carry the
        ' grid's number format, in row order.
        Return oGrid.Rows.Cast(Of DataGridViewRow).Select(Function(r) r.Cells("ValueColumn").FormattedValue.ToString).ToArray
    End Function

    <Fact>
    Public Sub RateHistory_ShowsTheRatesOfTheCurrencyInTheDefaultOne_NewestFirst_AndTheSwapInvertsThem()
        New_RateDatabase({1.25, 1.1, 1.0})
        Using oHost As New Form
            Dim oRates As MainCurrency.F_CurM = Show_Rates(oHost, "USD", "EUR")
            ' The grid lists the newest rate first, while the single curve runs oldest first, from
            ' 1.0 up to 1.25.
            Assert.Equal({1.25.ToString("N4"), 1.1.ToString("N4"), 1.0.ToString("N4")}, Values(oRates))
            Dim oCurve As ZedGraph.CurveItem = Assert.Single(SelectFixture.Find(Of ZedGraph.ZedGraphControl)(oRates, "GraphControl").GraphPane.CurveList)
            Assert.Equal({1.0, 1.1, 1.25}, Enumerable.Range(0, oCurve.NPts).Select(Function(i) oCurve.Points(i).Y))

            Assert.Empty(RunClosingDialogs(Sub() SelectFixture.Find(Of Button)(oRates, "SwapButton").PerformClick()))

            ' After the swap each rate is inverted, 1/1.25 = 0.8 and 1/1.1 = 0.90909, while 1/1.0
            ' stays 1 in four decimals; the default currency key now holds USD.
            Assert.Equal({0.8.ToString("N5"), (1 / 1.1).ToString("N5"), 1.0.ToString("N4")}, Values(oRates))
            Assert.Equal("USD", GetXml_KeyString(XmlDocReference, "Currency_Default", "MainCurrency"))
        End Using
    End Sub

    <Fact>
    Public Sub DeleteRate_RemovesTheSelectedDateOfTheCurrency_AfterTheUserConfirms()
        New_RateDatabase({1.25, 1.1, 1.0})
        Using oHost As New Form
            Dim oRates As MainCurrency.F_CurM = Show_Rates(oHost, "USD", "EUR")
            Dim oGrid As DataGridView = SelectFixture.Find(Of DataGridView)(oRates, "CurrencyGrid")
            ' Row 1 is the second-newest rate, the one dated two days ago.
            oGrid.CurrentCell = oGrid.Rows(1).Cells("ValueColumn")

            ' The confirmation is answered Yes; any other dialog lands in oUnexpected.
            Dim oUnexpected = SelectFixture.Run_WithDialogs(Sub() oGrid.ContextMenuStrip.Items("DeleteItem").PerformClick(), SelectFixture.Answer(DialogResult.Yes))

            Assert.Empty(oUnexpected)
            ' Only the selected date is gone: none left two days ago, and two of the three USD
            ' rates remain.
            Assert.Equal(0L, SelectFixture.Scalar("SELECT COUNT(*) FROM CurrencyValue WHERE IdCurrency = 'USD' AND Date = '" & FormatDate_DateToBdd(Date.Today.AddDays(-2)) & "'"))
            Assert.Equal(2L, SelectFixture.Scalar("SELECT COUNT(*) FROM CurrencyValue WHERE IdCurrency = 'USD'"))
        End Using
    End Sub

    <Fact>
    Public Sub Converter_ConvertsWithTheLastRatesKnownOnTheDate()
        ' Only two rates: 1.25 yesterday and 1.1 two days ago, none today.
        New_RateDatabase({1.25, 1.1})
        Dim oConverter As MainCurrency.F_CurC = Nothing
        Try
            Assert.Empty(RunClosingDialogs(Sub()
                                               Call New MainCurrency.PluginClass().OpenForm2(Nothing, IntPtr.Zero, Nothing)
                                               ' Single fails the test if no converter, or more
                                               ' than one, is open.
                                               oConverter = Application.OpenForms.OfType(Of MainCurrency.F_CurC).Single
                                               ' Source, target, amount and date are set in turn,
                                               ' the date last, while dialogs are still being
                                               ' watched.
                                               SelectFixture.Find(Of ComboBox)(oConverter, "CB_CurSource").SelectedItem = "USD"
                                               SelectFixture.Find(Of ComboBox)(oConverter, "CB_CurTarget").SelectedItem = "EUR"
                                               SelectFixture.Find(Of NumericUpDown)(oConverter, "NUD_AmountSource").Value = 100
                                               SelectFixture.Find(Of DateTimePicker)(oConverter, "DTP_Date").Value = Date.Today
                                           End Sub))

            ' No rate today: the date goes back to yesterday's USD rate 1.25, so 100 USD are 80 EUR.
            Assert.Equal("80", SelectFixture.Find(Of TextBox)(oConverter, "TB_AmountTarget").Text)
            Assert.Equal(Date.Today.AddDays(-1), SelectFixture.Find(Of DateTimePicker)(oConverter, "DTP_Date").Value.Date)
        Finally
            ' Closing in Finally keeps a failed test from leaving a converter open that would
            ' break Single in the next one.
            If oConverter IsNot Nothing Then oConverter.Close()
        End Try
    End Sub

    ''' <summary>A new database manages no currency: the converter opens with both lists empty and a blank result.</summary>
    <Fact>
    Public Sub Converter_WithoutManagedCurrencies_OpensWithABlankResult()
        SelectFixture.New_Database()
        Dim oConverter As MainCurrency.F_CurC = Nothing
        Try
            Assert.Empty(RunClosingDialogs(Sub() Call New MainCurrency.PluginClass().OpenForm2(Nothing, IntPtr.Zero, Nothing)))
            oConverter = Application.OpenForms.OfType(Of MainCurrency.F_CurC).Single

            ' With no managed currency the source list has nothing to select, so its index stays
            ' -1.
            Assert.Equal(-1, SelectFixture.Find(Of ComboBox)(oConverter, "CB_CurSource").SelectedIndex)
            Assert.Equal(String.Empty, SelectFixture.Find(Of TextBox)(oConverter, "TB_AmountTarget").Text)
        Finally
            If oConverter IsNot Nothing Then oConverter.Close()
        End Try
    End Sub

    <Fact>
    Public Sub DeleteAllRates_RemovesEveryRateOfTheCurrency_AfterTheUserConfirms()
        New_RateDatabase({1.25, 1.1, 1.0})
        Using oHost As New Form
            Dim oRates As MainCurrency.F_CurM = Show_Rates(oHost, "USD", "EUR")
            Dim oGrid As DataGridView = SelectFixture.Find(Of DataGridView)(oRates, "CurrencyGrid")

            Assert.Empty(SelectFixture.Run_WithDialogs(Sub() oGrid.ContextMenuStrip.Items("DeleteAllItem").PerformClick(), SelectFixture.Answer(DialogResult.Yes)))

            ' Every USD rate is removed, while the EUR rows from setup are kept.
            Assert.Equal(0L, SelectFixture.Scalar("SELECT COUNT(*) FROM CurrencyValue WHERE IdCurrency = 'USD'"))
            Assert.NotEqual(0L, SelectFixture.Scalar("SELECT COUNT(*) FROM CurrencyValue WHERE IdCurrency = 'EUR'"))
        End Using
    End Sub

    <Fact>
    Public Sub BoardButton_HidesAndShowsTheBoard_AndKeepsTheChoice()
        ' One rate is enough to load the form.
        New_RateDatabase({1.25})
        Using oHost As New Form
            Dim oRates As MainCurrency.F_CurM = Show_Rates(oHost, "USD", "EUR")
            Dim oButton As ToolStripItem = SelectFixture.Find(Of ToolStrip)(oRates, "CurrencyToolStrip").Items("DisplayBoardButton")
            ' Each click toggles the board and stores the choice: the first click shows it (Panel2
            ' expanded, key True), the second hides it (collapsed, key False).
            For Each bShown As Boolean In New Boolean() {True, False}
                SelectFixture.Quiet(Sub() oButton.PerformClick())

                Assert.Equal(Not bShown, SelectFixture.Find(Of SplitContainer)(oRates, "BoardSplit").Panel2Collapsed)
                Assert.Equal(bShown, GetXml_KeyBoolean(XmlDocReference, "IsCurrencyBoardVisible", "MainCurrency"))
            Next
        End Using
    End Sub

    <Fact>
    Public Sub AddRate_WithoutValue_GetsTheProgramsMessage_AndSavesNothing()
        New_RateDatabase({1.25})
        ' The dialog handlers answer in turn: the add form's OK is clicked through BeginInvoke so
        ' it runs once that modal dialog is pumping messages, the program's message is answered
        ' OK, and the add form is then cancelled.
        Dim oUnexpected = SelectFixture.Run_WithDialogs(
            Sub() Call New MainCurrency.PluginClass().OpenForm1(FormType.Add, IntPtr.Zero, New Object() {New CurrencyValue With {.stIdCurrency = "USD"}}),
            Sub(oDialog) oDialog.BeginInvoke(New Action(Sub() SelectFixture.Find(Of Button)(oDialog, "OK").PerformClick())),
            SelectFixture.Answer(DialogResult.OK),
            Sub(oDialog) SelectFixture.Find(Of Button)(oDialog, "Cancel").PerformClick())

        Assert.Empty(oUnexpected)
        ' Only the one rate from setup is left, so the empty entry saved nothing.
        Assert.Equal(1L, SelectFixture.Scalar("SELECT COUNT(*) FROM CurrencyValue WHERE IdCurrency = 'USD'"))
    End Sub

    ''' <summary>The rate form outside the plug-in's window (no parent form): a resize of its graph shows no error.</summary>
    <Fact>
    Public Sub GraphResize_WithoutParentForm_ShowsNoError()
        ' The form is wired with its handlers but never added to a host, so it has no parent form.
        Using oRates As New MainCurrency.F_CurM
            oRates.Handler_F_CurM()
            ' Widening the graph control raises its resize handling.
            Assert.Empty(RunClosingDialogs(Sub() SelectFixture.Find(Of Control)(oRates, "GraphControl").Width += 10))
        End Using
    End Sub

End Class
