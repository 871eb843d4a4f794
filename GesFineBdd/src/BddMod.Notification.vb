' Members of BddMod that 011_GesFineNotify (the tray notifier) uses: its notification record, the
' enumerations of a notification, the names of the in-memory notification table and its columns, and the
' imports of rates and prices (also run by 010's FormCallbacks).
Imports System.Globalization

Partial Public Module BddMod

    ''' <summary>A notification as the notifier stores it (table Tnotification) and lists it in memory.</summary>
    Public Structure Notification
        Public iIdNotification As Integer
        Public iIdHolder As Integer
        Public iIdReference As Integer
        Public dDateReference As Date
        Public dcValueReference As Decimal
        Public oGrowth As PGrowth
        Public oType As NotificationType
        Public oCriticality As Criticality
        Public oIcon As NotificationIcon
        Public stTitle As String
        Public stText As String
        Public dTime As Date
        Public oAlreadyShow As NotificationStatus
    End Structure

    ''' <summary>
    ''' The kind of a notification. The popup groups them by value: 0 the ideas, 1 to 6 the balance
    ''' alerts, 7 to 9 the system alerts (reassurance, exceed, scheduler: the values 8 and 9 that
    ''' F_Main.SecurityAlerts looks them up with).
    ''' </summary>
    Public Enum NotificationType
        Ideas = 0
        BalanceTooLow
        BalanceNegativeFirst
        BalanceNegativeSecond
        NotifTooLowByDate
        NotifNegativeFirstByDate
        NotifNegativeSecondByDate
        zSystemAlert_Reassurance
        zSystemAlert_ExceedMore
        zSchedulerEnablePeriodic
        AccountAlert_Debt_Overdrawn
        AccountAlert_Debt_WarningBeforeDueDate
        AccountAlert_DebtCard_Overdrawn
        AccountAlert_DebtCard_WarningBeforeDueDate
        AccountAlert_LoanRevolving_Overdrawn
        AccountAlert_LoanRevolving_WarningBeforeDueDate
    End Enum

    Public Enum Criticality
        LEVEL_1_PRIORITY = 0
        Information
        Important
        Vigilance
        CriticalityLow
        CriticalityMedium
        CriticalityHigh
    End Enum

    ''' <summary>The icon of a notification; the popup draws the arrows (3 and 4) by the growth.</summary>
    Public Enum NotificationIcon
        NotificationIconAlert = 0
        NotificationIconWarning
        Info
        ARROW_UP
        ARROW_DOWN
        EMPTY
        LEVEL_2_STATUS_HB_YELLOW
        LEVEL_3_STATUS_HB_GREEN
    End Enum

    ''' <summary>The alert of an account balance, the most serious first (a smaller value wins).</summary>
    Public Enum NotificationAccountAlert
        None = 0
        Limit_Low
        Negative_First
        Negative_Second
        Delete
    End Enum

    ''' <summary>The state of a notification (column already_show) and how the popup was closed.</summary>
    Public Enum NotificationStatus
        Normal = 0
        NotShow
        NEXT_TO_BE_SHOWN
        Checked
        CheckedAndReminded
        Reminder
        Close
    End Enum

    ''' <summary>The notifications of the holder in memory, and their columns (those of Tnotification).</summary>
    Public Const sDataSetMainTableNotification As String = "TnotificationPeriodVerify"
    Public Const sDataSetMainTableNotification_Field_idNotification As String = "id"
    Public Const sDataSetMainTableNotification_Field_idHolder As String = "id_holder"
    Public Const sDataSetMainTableNotification_Field_dcValueReference As String = "value_reference"
    Public Const sDataSetMainTableNotification_Field_idPGrowth As String = "growth"
    Public Const sDataSetMainTableNotification_Field_idNotificationIcon As String = "icon"
    Public Const sDataSetMainTableNotification_Field_stText As String = "text"
    Public Const sDataSetMainTableNotification_Field_dTime As String = "time"
    Public Const sDataSetMainTableNotification_Field_yAlreadyShow As String = "already_show"
    ''' <summary>The columns of the same table by which an alert's notification is looked up.</summary>
    Public Const sDataSetMainTableAlert_Field_idHolder As String = "id_holder"
    Public Const sDataSetMainTableAlert_Field_idAlert As String = "type"
    Public Const sDataSetMainTableAlert_Field_idReference As String = "id_reference"
    Public Const sDataSetMainTableAlert_Field_dateLastNotification As String = "date_reference"
    ''' <summary>The columns of the live-price rows of the securities (their tables' names are hidden in F_Main.LoadNotifications).</summary>
    Public Const sDataSetMainTableAlert_V_Holding_Field_PriceDate As String = "PriceDate"
    Public Const sDataSetMainTableAlert_V_Holding_Field_SecurityPrice As String = "SecurityPrice"
    Public Const sDataSetMainTableAlert_V_Holding_Field_DateChangeVsBam As String = "DateChangeVsBam"
    Public Const sDataSetMainTableAlert_V_Holding_Field_PercentageChangeVsBam As String = "PercentageChangeVsBam"
    Public Const sDataSetMainTableSecurity_Field_idSecurity As String = "idSecurity"
    Public Const sDataSetMainTableSecurity_Field_nameSecurity As String = "nameSecurity"
    Public Const sDataSetMainTableSecurity_Criteria_Field_decimalDisplaySecurity As String = "decimalDisplaySecurity"
    Public Const sDataSetMainTableSecurity_Criteria_Field_idCurrency As String = "idCurrency"
    Public Const sDataSetMainTableMarket As String = "Market"
    ''' <summary>The settings key of the gap (in %) from which a security's change raises an alert (F_Setup: GrowthLimitRate).</summary>
    Public Const XmlNode_temp_Limitgap As String = "GrowthLimitRate"
    ''' <summary>The title of the notifier's error messages.</summary>
    Public Const sTitleError As String = "msgError"

    ' The imports of the currencies' rates, the securities' prices and their live prices (the notifier's daily
    ' import, F_Main.LoadNotifications; the main program's imports, FormCallbacks). Each item names its source in the program's
    ' settings (TableCurrencyManaged.id_sd, tblSecurity.SourceID: a row of T_Source): its URL, its parameters
    ' and its format (T_Format) say how to ask and how to read the answer. bToday: up to today, else up to
    ' yesterday; iDelay: the pause before each request (ms); bShowMessage: the errors are shown, else logged.

    Public Sub ImportCurrencyValue(ByVal oProgress1 As Object, ByVal oProgress2 As Object, ByVal oLabel1 As Object, ByVal oLabel2 As Object, ByVal oForm As Object,
                                   ByVal iDelay As Integer, ByVal bAuto As Boolean, ByVal bCheckInternet As Boolean, ByVal bToday As Boolean,
                                   ByVal oConnectionBdd As System.Data.SQLite.SQLiteConnection, ByVal oDataSet As DataSet, ByVal oList As Object, ByVal bShowMessage As Boolean)
        Dim oParameters As New ParametersSQL
        oParameters.Add("@Ref", cIDCurrencyDefault)
        Import_Values("SELECT m.id_cy, m.id_cy, CAST(m.id_sd AS INTEGER), (SELECT MAX(v.Date) FROM CurrencyValue v WHERE v.IdCurrency = m.id_cy) " &
                      "FROM TableCurrencyManaged m WHERE CAST(m.id_sd AS INTEGER) > 0 AND m.id_cy <> @Ref", oParameters,
                      "INSERT OR REPLACE INTO CurrencyValue (IdCurrency, Date, Value) VALUES (@Id, @Date, @Value);",
                      iDelay, bCheckInternet, bToday, oConnectionBdd, bShowMessage, Nothing)
    End Sub

    Public Sub ImportPriceValue(ByVal oProgress1 As Object, ByVal oProgress2 As Object, ByVal oLabel1 As Object, ByVal oLabel2 As Object, ByVal oForm As Object,
                                ByVal iDelay As Integer, ByVal bAuto As Boolean, ByVal bCheckInternet As Boolean, ByVal bToday As Boolean,
                                ByVal oConnectionBdd As System.Data.SQLite.SQLiteConnection, ByVal oDataSet As DataSet, ByVal bSplit As Boolean, ByVal bShowMessage As Boolean)
        Import_Values(C_SQL_SECURITY_IMPORTED, Nothing,
                      "INSERT OR REPLACE INTO SecurityPrice (IdSecurity, Date, Value) VALUES (@Id, @Date, @Value); " &
                      "DELETE FROM tblPriceImport WHERE SecurityID = @Id; INSERT INTO tblPriceImport (SecurityID, PriceDateNext) VALUES (@Id, @Date);",
                      iDelay, bCheckInternet, bToday, oConnectionBdd, bShowMessage, Nothing)
        If bSplit Then Get_Split()
    End Sub

    ''' <summary>The live (today's) prices go to oTableLive, else to the table S_LIVE of oDataSetLive (a row a security, key SECU_ID).</summary>
    Public Sub ImportPriceLive(ByVal oProgress1 As Object, ByVal oProgress2 As Object, ByVal oLabel1 As Object, ByVal oLabel2 As Object, ByVal oForm As Object,
                               ByVal iDelay As Integer, ByVal bAuto As Boolean, ByVal bCheckInternet As Boolean, ByVal bToday As Boolean,
                               ByVal oConnectionBdd As System.Data.SQLite.SQLiteConnection, ByVal oDataSet As DataSet, ByVal oDataSetLive As DataSet,
                               ByVal oTableLive As DataTable, ByRef bAutoUpdate As Boolean, ByVal bSplit As Boolean, ByVal bShowMessage As Boolean)
        If oTableLive Is Nothing Then
            If oDataSetLive Is Nothing Then oDataSetLive = BddMod.oDataSetLive
            If Not oDataSetLive.Tables.Contains(Define.sTblLiveDetail) Then oDataSetLive.Tables.Add(Define.sTblLiveDetail)
            oTableLive = oDataSetLive.Tables(Define.sTblLiveDetail)
        End If
        ' The columns the live readers use: the live list (023) and the "my list" tile (007).
        For Each stColumn As String In {_Extend.Col_Id, "SECU_CODE", _Extend.Col_Value, "VALUE_LAST", _Extend.Col_Date, "VALUE_DATE_LAST"}
            If Not oTableLive.Columns.Contains(stColumn) Then oTableLive.Columns.Add(stColumn, If(stColumn = _Extend.Col_Id, GetType(Integer), If(stColumn.Contains("DATE"), GetType(Date), If(stColumn = "SECU_CODE", GetType(String), GetType(Decimal)))))
        Next
        If oTableLive.PrimaryKey.Length = 0 Then oTableLive.PrimaryKey = {oTableLive.Columns(_Extend.Col_Id)}
        Import_Values(C_SQL_SECURITY_IMPORTED, Nothing, Nothing, iDelay, bCheckInternet, True, oConnectionBdd, bShowMessage, oTableLive)
    End Sub

    ''' <summary>The securities whose prices are imported: id, code (the code asked), source, last price date.</summary>
    Private Const C_SQL_SECURITY_IMPORTED As String = "SELECT s.SecurityID, s.Code, s.SourceID, (SELECT MAX(p.Date) FROM SecurityPrice p WHERE p.IdSecurity = s.SecurityID) " &
                                                      "FROM tblSecurity s WHERE s.SourceID > 0 AND s.Type <> 1"

    ''' <summary>
    ''' For each item of stSQLItems (id, code, source id, last date stored), asks its source for the values from the
    ''' day after the last date (none: the last day only) up to the last day and writes each value with stSQLStore
    ''' (@Id, @Date, @Value) or, for the live prices (oTableLive), today's value into oTableLive.
    ''' </summary>
    Private Sub Import_Values(ByVal stSQLItems As String, ByVal oParameters As ParametersSQL, ByVal stSQLStore As String, ByVal iDelay As Integer,
                              ByVal bCheckInternet As Boolean, ByVal bToday As Boolean, ByVal oConnectionBdd As System.Data.SQLite.SQLiteConnection, ByVal bShowMessage As Boolean, ByVal oTableLive As DataTable)
        Dim stError As String = String.Empty
        If bCheckInternet AndAlso Not CheckInternetConnection(True, stError) Then
            If bShowMessage Then oMsg.ShowDialog(stError, StTitrePgrm, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return
        End If
        Dim oErrors As New List(Of String)
        Dim dEnd As Date = If(bToday, Date.Today, Date.Today.AddDays(-1))
        Dim oItems As New DataSet
        LoadTableBddInTableDts("Items", stSQLItems, oConnectionBdd, oItems, oParameters)
        For Each oItem As DataRow In oItems.Tables("Items").Rows
            Dim stCode As String = oItem(1).ToString
            Dim dBegin As Date = If(oTableLive IsNot Nothing OrElse IsDBNull(oItem(3)), dEnd, FormatDate_BddToDate(oItem(3).ToString).AddDays(1))
            If dBegin > dEnd Then Continue For
            Try
                If iDelay > 0 Then Threading.Thread.Sleep(iDelay)
                For Each oValue As KeyValuePair(Of Date, Decimal) In Get_SourceValues(CInt(oItem(2)), stCode, dBegin, dEnd, oConnectionBdd)
                    If oTableLive IsNot Nothing Then
                        Dim oRow As DataRow = oTableLive.Rows.Find(oItem(0))
                        If oRow Is Nothing Then oRow = oTableLive.Rows.Add(oItem(0))
                        oRow("SECU_CODE") = stCode
                        oRow(_Extend.Col_Value) = oValue.Value : oRow("VALUE_LAST") = oValue.Value
                        oRow(_Extend.Col_Date) = oValue.Key : oRow("VALUE_DATE_LAST") = oValue.Key
                    Else
                        Dim oStore As New ParametersSQL
                        oStore.Add("@Id", oItem(0))
                        oStore.Add("@Date", FormatDate_DateToBdd(oValue.Key))
                        oStore.Add("@Value", oValue.Value, DbType.Double)
                        ExecuteSQLNonQuery(stSQLStore, oConnectionBdd, False, True, True, oStore)
                    End If
                Next
            Catch ex As Exception
                oErrors.Add(stCode & ": " & ex.Message)
            End Try
        Next
        If oErrors.Count = 0 Then Return
        Set_LogWrite("Import", String.Join(Environment.NewLine, oErrors), False)
        If bShowMessage Then oMsg.ShowDialog(String.Join(Environment.NewLine, oErrors), StTitrePgrm, MessageBoxButtons.OK, MessageBoxIcon.Warning)
    End Sub

    ''' <summary>
    ''' The values (by date) that the source iIdSource gives for stCode between dBegin and dEnd: its parameters
    ''' (in their order, {0}, {1}... of its parameters text) are the code and the dates (yyyy-MM-dd); the text is
    ''' asked at its URL (GET: the parameters as query; POST: as form body) and read by its format: the rows
    ''' (after the names row when the format says so) split by its separator, its columns Reference (rows of
    ''' another code are left out), DateCreation (none: dEnd) and Value.
    ''' </summary>
    Private Function Get_SourceValues(ByVal iIdSource As Integer, ByVal stCode As String, ByVal dBegin As Date, ByVal dEnd As Date, ByVal oConnectionBdd As System.Data.SQLite.SQLiteConnection) As SortedList(Of Date, Decimal)
        Dim oSource As Source = Get_SourceFromId(iIdSource, oConnectionBdd, Nothing)
        If oSource.iIdSource = 0 OrElse String.IsNullOrEmpty(oSource.stURL) Then Throw New InvalidOperationException("source " & iIdSource & ": no URL")
        Dim oFormat As FormatImport = Get_FormatImportFromId(oConnectionBdd, Nothing, oSource.iIdFormat, True, False, Nothing, True)
        Dim oValues As New List(Of Object)
        If oSource.strListOfParameters IsNot Nothing Then
            For Each oParameter As SourceParameter In oSource.strListOfParameters
                Select Case oParameter.oParameter
                    Case SourceParameterType.DateBegin : oValues.Add(dBegin.ToString("yyyy-MM-dd", CultureInfo.InvariantCulture))
                    Case SourceParameterType.DateEnd : oValues.Add(dEnd.ToString("yyyy-MM-dd", CultureInfo.InvariantCulture))
                    Case SourceParameterType.Code, SourceParameterType.ISIN : oValues.Add(Uri.EscapeDataString(stCode))
                    Case Else : oValues.Add(String.Empty)
                End Select
            Next
        End If
        Dim stParameters As String = String.Format(CultureInfo.InvariantCulture, If(oSource.stParametersString, String.Empty), oValues.ToArray)
        Dim stText As String
        Using oClient As New Net.WebClient
            Set_WebClientConfig(oClient)
            If oSource.iEncoding > 0 Then oClient.Encoding = System.Text.Encoding.GetEncoding(oSource.iEncoding)
            If oSource.oSourceMethod = SourceMethod.Post Then
                oClient.Headers(Net.HttpRequestHeader.ContentType) = "application/x-www-form-urlencoded"
                stText = oClient.UploadString(oSource.stURL, stParameters)
            Else
                stText = oClient.DownloadString(oSource.stURL & If(stParameters = String.Empty, String.Empty, If(oSource.stURL.Contains("?"), "&", "?") & stParameters))
            End If
        End Using
        If oSource.oSourceContentType = SourceContentType.Html Then stText = Get_HTMLToTextTab(stText)
        Dim oResult As New SortedList(Of Date, Decimal)
        If oFormat.oListOfColumns Is Nothing Then Return oResult
        For Each stLine As String In stText.Split(New Char() {ControlChars.Cr, ControlChars.Lf}, StringSplitOptions.RemoveEmptyEntries).Skip(If(oFormat.bStartRow, 1, 0))
            Dim astFields As String() = stLine.Split(New String() {ImportFormatFieldSeparator(oFormat.oFieldSeparator)}, StringSplitOptions.None)
            Dim dDate As Date = dEnd, dcValue As Decimal, bValue As Boolean = False, bOther As Boolean = False
            For iColumn As Integer = 0 To Math.Min(oFormat.oListOfColumns.Length, astFields.Length) - 1
                Dim stField As String = astFields(iColumn).Trim
                If Not String.IsNullOrEmpty(oFormat.stTextSeparator) Then stField = stField.Trim(oFormat.stTextSeparator.ToCharArray)
                Select Case oFormat.oListOfColumns(iColumn)
                    Case FormatColumn.cst_Int_ColumnReference : bOther = String.Compare(stField, stCode, True) <> 0
                    Case FormatColumn.cst_Int_ColumnDateCreation : dDate = FormatDate_BddToDate(stField)
                    Case FormatColumn.cst_Int_ColumnValue : bValue = Decimal.TryParse(stField, NumberStyles.Float, CultureInfo.InvariantCulture, dcValue)
                End Select
            Next
            If bValue AndAlso Not bOther AndAlso dDate >= dBegin AndAlso dDate <= dEnd Then oResult(dDate.Date) = dcValue
        Next
        Return oResult
    End Function

    ' Shared with 023_MainSecurityLive and 038_SelectSecurity: to move to the core files (then removed here).
    ''' <summary>A live alert of a security (threshold and period of a signal).</summary>
    Public Structure SecurityLiveAlert
        Public iIdAlert As Integer
        Public oSASignal As SASignal
        Public oPGrowth As PGrowth
        Public dcThreshold As Decimal
        Public iPeriod As Integer
        Public dDateBegin As Date
        Public dDateEnd As Date
    End Structure

    ''' <summary>How a security moves against its benchmark (BAM).</summary>
    Public Enum PGrowth
        None = 0
        Up
        Down
        UnaffectedBAM
        GrowthUpperBAM
        GrowthLowerBAM
        NoApplicable
    End Enum

    ''' <summary>The signal of a security's live alert.</summary>
    Public Enum SASignal
        SignalPurchase = 0
        SignalSelling
        Up
        Down
        Low
        rLower
        rUpper
        Upside_Breakout
        Stable_Reassurance
    End Enum

End Module
