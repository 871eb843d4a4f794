Imports System.Data.SQLite
Imports System.Globalization

' Members of BddMod that the currency rates (018_MainCurrency) use.
Partial Public Module BddMod

    ''' <summary>One rate of a currency on a date (table CurrencyValue), against the reference currency.</summary>
    Public Structure CurrencyValue
        Dim stIdCurrency As String
        Dim dDate As Date
        Dim dbValue As Double
        ''' <summary>Set by the dialog when the data changed, so that the caller reloads.</summary>
        Dim bNeedUpdateData As Boolean
    End Structure

    ''' <summary>The reference currency: its rate is always 1, the others are given against it.</summary>
    Public Const cCurrencySymbol As String = "EUR"
    ''' <summary>The table of the rates loaded in oDataSetMain by the currency plug-in.</summary>
    Public Const strMainTableCur As String = "CurrencyValue"
    ''' <summary>The quote around a text value in SQL.</summary>
    Public Const Chr_Security As String = "'"
    ''' <summary>The library and module called by name from the converter (this one).</summary>
    Public Const cFile_PluginDllBdd As String = "GesFineBdd.dll"
    Public Const cNamespace_BddMod As String = "GesFineBdd.BddMod"
    ''' <summary>The caption of the converter's error messages.</summary>
    Public Const cTextInformation As String = "GesFine"
    ''' <summary>The image of the converter's swap button.</summary>
    Public Const cIconEXTERNAL16 As String = "icon_swap.ico"

    ''' <summary>The currency of the user's region (ISO code), the converter's default currency.</summary>
    Public Function Get_UserInfoGobalVar() As String
        Try
            Return RegionInfo.CurrentRegion.ISOCurrencySymbol
        Catch ex As ArgumentException
            Return String.Empty
        End Try
    End Function

    ''' <summary>
    ''' Adds the rate of a currency on a date to CurrencyValue. Returns the currency's id, or String.Empty
    ''' when it could not be written (the error shown when bShowError).
    ''' </summary>
    Public Function Add_CurrencyValue(ByVal oCurrencyValue As CurrencyValue, ByVal bShowError As Boolean) As String
        Dim oParameters As New ParametersSQL
        oParameters.Add("@IdCurrency", oCurrencyValue.stIdCurrency)
        oParameters.Add("@Date", FormatDate_DateToBdd(oCurrencyValue.dDate.Date))
        oParameters.Add("@Value", oCurrencyValue.dbValue, DbType.Double)
        If ExecuteSQLNonQuery("INSERT INTO CurrencyValue (IdCurrency, Date, Value) VALUES (@IdCurrency, @Date, @Value)", oConnection, bShowError, True, False, oParameters) Then
            Return oCurrencyValue.stIdCurrency
        End If
        Return String.Empty
    End Function

    ''' <summary>
    ''' Gives the reference currency (cCurrencySymbol) its rate 1 on every date that has a rate of another
    ''' currency and none of its own.
    ''' </summary>
    Public Sub Add_CurrencyEURValueMissing(ByVal oConnectionBdd As SQLiteConnection, ByVal oDataSet As DataSet)
        Dim oParameters As New ParametersSQL
        oParameters.Add("@Ref", cCurrencySymbol)
        ExecuteSQLNonQuery("INSERT INTO CurrencyValue (IdCurrency, Date, Value) " &
                           "SELECT DISTINCT @Ref, Date, 1 FROM CurrencyValue WHERE IdCurrency <> @Ref " &
                           "AND Date NOT IN (SELECT Date FROM CurrencyValue WHERE IdCurrency = @Ref)", oConnectionBdd, True, True, True, oParameters)
    End Sub

    ''' <summary>
    ''' The rate of a currency on the last date that has one, on or before dDate; that date is returned in
    ''' dDate. 0 (dDate unchanged) when the currency has no rate up to that date.
    ''' </summary>
    Public Function Get_CurrencyValueDateInfOrEgal(ByVal stIdCurrency As String, ByRef dDate As Date, ByVal bFromDataBase As Boolean) As Decimal
        Dim oDataSet As New DataSet
        Dim oParameters As New ParametersSQL
        oParameters.Add("@IdCurrency", stIdCurrency)
        oParameters.Add("@Date", FormatDate_DateToBdd(dDate.Date))
        LoadTableBddInTableDts("CurrencyValueDate", "SELECT Date, Value FROM CurrencyValue WHERE IdCurrency = @IdCurrency AND Date <= @Date ORDER BY Date DESC LIMIT 1", oConnection, oDataSet, oParameters)
        Dim oTable As DataTable = oDataSet.Tables("CurrencyValueDate")
        If oTable.Rows.Count = 0 Then Return 0
        dDate = CDate(oTable.Rows(0)("Date")).Date
        Return CDec(oTable.Rows(0)("Value"))
    End Function

    ' Period choices, graph menu and calculator, shared with the other parts that show a period or a graph
    ' (003, 013, 015, 017, 021, 022, 025, 028, ...).

    ''' <summary>
    ''' The start of a period, counted back from its end (DateMinCombo values): 0 a date chosen by hand, 1 to 99 that
    ''' many months, the others a named length.
    ''' </summary>
    Public Enum CalendarDateMinFromDateMax
        Custom = 0
        OneWeek = 101
        TwoWeeks = 102
        OneMonth = 110
        ThreeMonths = 130
        SixMonths = 160
        OneYear = 180
        TwoYears = 182
        ThreeYears = 183
        FiveYears = 185
        TenYears = 190
    End Enum

    ''' <summary>
    ''' The end of a period, counted back from today (DateMaxCombo values): 0 a date chosen by hand, 1 to 99 that
    ''' many days, the others a named day.
    ''' </summary>
    Public Enum CalendarDateMaxFromToday
        Custom = 0
        Today = 160
        Yesterday = 161
        EndOfLastMonth = 170
        EndOfLastYear = 180
    End Enum

    ''' <summary>The name of the graph menu item that shows the point values (ZedGraph's own item).</summary>
    Public Const Name_GraphMouseYValue As String = "show_val"

    ''' <summary>The start of a period of the length eMin ending on dDateMax (dDateMax itself for a date chosen by hand).</summary>
    Public Function Get_DateMin(ByVal dDateMax As Date, ByVal eMin As CalendarDateMinFromDateMax) As Date
        Dim iValue As Integer = CInt(eMin)
        If iValue > 0 AndAlso iValue < 100 Then Return dDateMax.AddMonths(-iValue)
        Select Case eMin
            Case CalendarDateMinFromDateMax.OneWeek : Return dDateMax.AddDays(-7)
            Case CalendarDateMinFromDateMax.TwoWeeks : Return dDateMax.AddDays(-14)
            Case CalendarDateMinFromDateMax.OneMonth : Return dDateMax.AddMonths(-1)
            Case CalendarDateMinFromDateMax.ThreeMonths : Return dDateMax.AddMonths(-3)
            Case CalendarDateMinFromDateMax.SixMonths : Return dDateMax.AddMonths(-6)
            Case CalendarDateMinFromDateMax.OneYear : Return dDateMax.AddYears(-1)
            Case CalendarDateMinFromDateMax.TwoYears : Return dDateMax.AddYears(-2)
            Case CalendarDateMinFromDateMax.ThreeYears : Return dDateMax.AddYears(-3)
            Case CalendarDateMinFromDateMax.FiveYears : Return dDateMax.AddYears(-5)
            Case CalendarDateMinFromDateMax.TenYears : Return dDateMax.AddYears(-10)
        End Select
        Return dDateMax
    End Function

    ''' <summary>The end of a period eMax counted back from dToday (dToday itself for a date chosen by hand).</summary>
    Public Function Get_DateMax(ByVal dToday As Date, ByVal eMax As CalendarDateMaxFromToday) As Date
        Dim iValue As Integer = CInt(eMax)
        If iValue > 0 AndAlso iValue < 100 Then Return dToday.AddDays(-iValue)
        Select Case eMax
            Case CalendarDateMaxFromToday.Yesterday : Return dToday.AddDays(-1)
            Case CalendarDateMaxFromToday.EndOfLastMonth : Return New Date(dToday.Year, dToday.Month, 1).AddDays(-1)
            Case CalendarDateMaxFromToday.EndOfLastYear : Return New Date(dToday.Year, 1, 1).AddDays(-1)
        End Select
        Return dToday
    End Function

    ''' <summary>Fills a combo with the period lengths (value: CalendarDateMinFromDateMax) and selects iSelected.</summary>
    Public Sub Get_DateMinCombo(ByVal oComboBox As ComboBox, ByVal stKey As String, ByVal iSelected As Integer, ByRef bInProgress As Boolean)
        Fill_DateCombo(oComboBox, GetType(CalendarDateMinFromDateMax), "DateMin_", iSelected, bInProgress)
    End Sub

    ''' <summary>Fills a combo with the period ends (value: CalendarDateMaxFromToday) and selects iSelected.</summary>
    Public Sub Get_DateMaxCombo(ByVal oComboBox As ComboBox, ByVal stKey As String, ByVal iSelected As Integer, ByRef bInProgress As Boolean)
        Fill_DateCombo(oComboBox, GetType(CalendarDateMaxFromToday), "DateMax_", iSelected, bInProgress)
    End Sub

    Private Sub Fill_DateCombo(ByVal oComboBox As ComboBox, ByVal oEnum As Type, ByVal stTextPrefix As String, ByVal iSelected As Integer, ByRef bInProgress As Boolean)
        Dim oTable As New DataTable
        oTable.Columns.Add("Value", GetType(Integer))
        oTable.Columns.Add("Text", GetType(String))
        For Each oValue As Object In [Enum].GetValues(oEnum)
            Dim stName As String = [Enum].GetName(oEnum, oValue)
            oTable.Rows.Add(CInt(oValue), If(oRM.GetString(stTextPrefix & stName), stName))
        Next
        Dim bBefore As Boolean = bInProgress
        bInProgress = True
        Try
            oComboBox.DataSource = Nothing
            oComboBox.DisplayMember = "Text"
            oComboBox.ValueMember = "Value"
            oComboBox.DataSource = oTable
            oComboBox.SelectedIndex = -1
            For i As Integer = 0 To oTable.Rows.Count - 1
                If CInt(oTable.Rows(i)("Value")) = iSelected Then oComboBox.SelectedIndex = i
            Next
            If oComboBox.SelectedIndex < 0 Then oComboBox.SelectedIndex = 0
        Finally
            bInProgress = bBefore
        End Try
    End Sub

    ''' <summary>Puts the start picker at the period eMin before the end picker's date (left as it is for a date chosen by hand).</summary>
    Public Sub Get_DateMinDTP(ByVal oDTPMin As DateTimePicker, ByVal eMin As CalendarDateMinFromDateMax, ByVal oDTPMax As DateTimePicker, ByRef bInProgress As Boolean, ByVal bFirstDayOfMonth As Boolean)
        If eMin = CalendarDateMinFromDateMax.Custom Then Exit Sub
        Dim bBefore As Boolean = bInProgress
        bInProgress = True
        Try
            Dim dDateMin As Date = Get_DateMin(oDTPMax.Value.Date, eMin)
            If bFirstDayOfMonth Then dDateMin = New Date(dDateMin.Year, dDateMin.Month, 1)
            oDTPMin.Value = dDateMin
        Finally
            bInProgress = bBefore
        End Try
    End Sub

    ''' <summary>Puts the end picker at eMax counted from today, then the start picker at eMin before it (each left as it is for a date chosen by hand).</summary>
    Public Sub Get_DateMaxDTP(ByVal oDTPMin As DateTimePicker, ByVal eMin As CalendarDateMinFromDateMax, ByVal oDTPMax As DateTimePicker, ByVal eMax As CalendarDateMaxFromToday, ByRef bInProgress As Boolean, ByVal bFirstDayOfMonth As Boolean)
        If eMax <> CalendarDateMaxFromToday.Custom Then
            Dim bBefore As Boolean = bInProgress
            bInProgress = True
            Try
                oDTPMax.Value = Get_DateMax(Date.Today, eMax)
            Finally
                bInProgress = bBefore
            End Try
        End If
        Get_DateMinDTP(oDTPMin, eMin, oDTPMax, bInProgress, bFirstDayOfMonth)
    End Sub

    ''' <summary>Colours a number cell: credit colour above 0, debit colour below, zero colour at 0.</summary>
    Public Sub DGVFormatting_CellForecolor(ByVal e As DataGridViewCellFormattingEventArgs)
        If e.Value Is Nothing OrElse IsDBNull(e.Value) Then Exit Sub
        Dim decValue As Decimal
        If Not Decimal.TryParse(e.Value.ToString, NumberStyles.Number, CultureInfo.CurrentCulture, decValue) Then Exit Sub
        If decValue > 0 Then
            e.CellStyle.ForeColor = GesFineColor.ColorTextCredit
        ElseIf decValue < 0 Then
            e.CellStyle.ForeColor = GesFineColor.ColorTextDebit
        Else
            e.CellStyle.ForeColor = GesFineColor.ColorTextZero
        End If
    End Sub

    ''' <summary>
    ''' Gives ZedGraph's own items of a graph's context menu (copy, save, page setup, print, point values, zoom) the
    ''' program's texts and images. stCaption is the caption of the message shown on a failure.
    ''' </summary>
    Public Sub Graph_ContextMenu(ByVal oMenuStrip As ContextMenuStrip, ByVal oImageList As ImageList, ByVal stCaption As String)
        Try
            Dim oImages As New Dictionary(Of String, String) From {
                {"copy", "icon_copyimage.ico"}, {"save_as", "icon_saveimage.ico"}, {"page_setup", "icon_pagesetup.ico"},
                {"print", "icon_print.ico"}, {Name_GraphMouseYValue, "icon_showtips.ico"}, {"unzoom", "icon_zoomundo.ico"},
                {"undo_all", "icon_zoomreset.ico"}, {"set_default", "icon_scalereset.ico"}}
            For Each oItem As ToolStripItem In oMenuStrip.Items
                If oItem.Name Is Nothing OrElse Not oImages.ContainsKey(oItem.Name) Then Continue For
                Dim stText As String = oRM.GetString("GraphMenu_" & oItem.Name)
                If stText IsNot Nothing Then oItem.Text = stText
                If oImageList IsNot Nothing Then oItem.Image = oImageList.Images(oImages(oItem.Name))
            Next
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, stCaption, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>Empties a pane that has no data to show: no curve, no drawn object, no axis, no title, no legend.</summary>
    Public Sub Graph_PurgeGraph(ByVal oGraphPane As ZedGraph.GraphPane)
        oGraphPane.CurveList.Clear()
        oGraphPane.GraphObjList.Clear()
        oGraphPane.XAxis.IsVisible = False
        oGraphPane.YAxis.IsVisible = False
        oGraphPane.Y2Axis.IsVisible = False
        oGraphPane.Title.IsVisible = False
        oGraphPane.Legend.IsVisible = False
    End Sub

    ''' <summary>Starts the calculator of the system.</summary>
    Public Sub Run_Calc()
        Dim astCalculators As String() = If(oSystem.IsRunningOnUnix, New String() {"gnome-calculator", "kcalc", "galculator", "mate-calc", "xcalc"}, New String() {"calc.exe"})
        For Each stCalculator As String In astCalculators
            Try
                Process.Start(New ProcessStartInfo(stCalculator) With {.UseShellExecute = False})
                Exit Sub
            Catch ex As ComponentModel.Win32Exception
                ' Not installed: try the next one.
            End Try
        Next
        oMsg.ShowDialog(oRM.GetString("CalculatorNotFound"), String.Empty, MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

End Module
