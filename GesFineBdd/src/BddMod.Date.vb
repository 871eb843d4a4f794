Imports System.Globalization

' Dates of the markets' calendar and month names.
Partial Public Module BddMod

    ''' <summary>Business days between an operation and its legal settlement.</summary>
    Public Const C_SETTLEMENT_DAYS As Integer = 2
    ''' <summary>Business days between the deferred-settlement liquidation day and the month's last business day.</summary>
    Public Const C_LIQUIDATION_DAYS_BEFORE_END As Integer = 5

    ''' <summary>
    ''' The legal settlement date of an operation of dDate (C_SETTLEMENT_DAYS business days later). dLiquidation
    ''' receives the deferred-settlement liquidation day of dDate's month (C_LIQUIDATION_DAYS_BEFORE_END business
    ''' days before the month's last business day).
    ''' </summary>
    Public Function Get_DateDelayed(ByVal dDate As Date, ByRef dLiquidation As Date) As Date
        Dim dLastBusinessDay As Date = New Date(dDate.Year, dDate.Month, 1).AddMonths(1).AddDays(-1)
        While Not IsBusinessDay(dLastBusinessDay)
            dLastBusinessDay = dLastBusinessDay.AddDays(-1)
        End While
        dLiquidation = AddBusinessDays(dLastBusinessDay, -C_LIQUIDATION_DAYS_BEFORE_END)
        Return AddBusinessDays(dDate.Date, C_SETTLEMENT_DAYS)
    End Function

    Private Function IsBusinessDay(ByVal dDate As Date) As Boolean
        Return dDate.DayOfWeek <> DayOfWeek.Saturday AndAlso dDate.DayOfWeek <> DayOfWeek.Sunday
    End Function

    Private Function AddBusinessDays(ByVal dDate As Date, ByVal iDays As Integer) As Date
        Dim iStep As Integer = Math.Sign(iDays)
        Dim dResult As Date = dDate
        For i As Integer = 1 To Math.Abs(iDays)
            dResult = dResult.AddDays(iStep)
            While Not IsBusinessDay(dResult)
                dResult = dResult.AddDays(iStep)
            End While
        Next
        Return dResult
    End Function

    ''' <summary>The name of the month iMonth (1 to 12) in the user's language, capitalised.</summary>
    Public Function Translate_Month(ByVal iMonth As Integer) As String
        Dim stName As String = CultureInfo.CurrentUICulture.DateTimeFormat.GetMonthName(iMonth)
        If stName.Length = 0 Then Return stName
        Return Char.ToUpper(stName(0), CultureInfo.CurrentUICulture) & stName.Substring(1)
    End Function

End Module
