' Members of BddMod that only 011_GesFineNotify (the tray notifier) uses: its notification record, the
' enumerations of a notification and the names of the in-memory notification table and its columns.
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
    ''' F_Main.7 looks them up with).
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
    ''' <summary>The columns of the live-price rows of the securities (their tables' names are hidden in F_Main.5).</summary>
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

    ' The notifier's daily import of currencies and prices (F_Main.5). The import engines (the download of
    ' the sources' rates and prices) are not in the first commit and cannot be written from these calls,
    ' which pass no source and no progress controls: a call says so.
    Public Sub ImportCurrencyValue(ByVal oProgress1 As Object, ByVal oProgress2 As Object, ByVal oLabel1 As Object, ByVal oLabel2 As Object, ByVal oForm As Object,
                                   ByVal iDelay As Integer, ByVal bAuto As Boolean, ByVal bCheckInternet As Boolean, ByVal bToday As Boolean,
                                   ByVal oConnectionBdd As System.Data.SQLite.SQLiteConnection, ByVal oDataSet As DataSet, ByVal oList As Object, ByVal bShowMessage As Boolean)
        Throw New NotSupportedException("ImportCurrencyValue: the import of the currencies' rates is not in GesFine's files.")
    End Sub

    Public Sub ImportPriceValue(ByVal oProgress1 As Object, ByVal oProgress2 As Object, ByVal oLabel1 As Object, ByVal oLabel2 As Object, ByVal oForm As Object,
                                ByVal iDelay As Integer, ByVal bAuto As Boolean, ByVal bCheckInternet As Boolean, ByVal bToday As Boolean,
                                ByVal oConnectionBdd As System.Data.SQLite.SQLiteConnection, ByVal oDataSet As DataSet, ByVal bSplit As Boolean, ByVal bShowMessage As Boolean)
        Throw New NotSupportedException("ImportPriceValue: the import of the securities' prices is not in GesFine's files.")
    End Sub

    Public Sub ImportPriceLive(ByVal oProgress1 As Object, ByVal oProgress2 As Object, ByVal oLabel1 As Object, ByVal oLabel2 As Object, ByVal oForm As Object,
                               ByVal iDelay As Integer, ByVal bAuto As Boolean, ByVal bCheckInternet As Boolean, ByVal bToday As Boolean,
                               ByVal oConnectionBdd As System.Data.SQLite.SQLiteConnection, ByVal oDataSet As DataSet, ByVal oDataSetLive As DataSet,
                               ByVal oTableLive As DataTable, ByRef bAutoUpdate As Boolean, ByVal bSplit As Boolean, ByVal bShowMessage As Boolean)
        Throw New NotSupportedException("ImportPriceLive: the import of the live prices is not in GesFine's files.")
    End Sub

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
