' The securities' transactions as several parts ask them (011, 021, 022, 024, 026, 027, 029, 030, 031).
' Their table is TransactionSecurityOrigin (026_MainSecurityTS, BddMod.SecurityTransaction.vb): the payment kinds, the result tables
' SecurityTSLoad hands the callers, the balance or gain of a row and the default payment of accounts.
Partial Public Module BddMod

    ''' <summary>How a security transaction is paid or settled (the names its callers use).</summary>
    Public Enum TSPayment
        None = 0
        Undefined
        NoPayment
        Cash
        CashAccount
        Cheque
        AutoDebit
        SelectionAccount
        SecurityAccount
        SecurityCash
        SecurityOnly
        AccountSecurityAccount
        PEA
        MarginCall
        DateReceipt
        Done
        NotDone
    End Enum

    ''' <summary>
    ''' Loads into the table stTable of oDataSetMain (which the callers read and then remove) the securities' transactions
    ''' (TransactionSecurityOrigin) of the accounts stList1 and the securities stList2 (ids joined by commas; empty: all)
    ''' dated on or before dDate; stTable2 is made (empty).
    ''' </summary>
    Public Sub SecurityTSLoad(ByVal oId1 As Object, ByVal oId2 As Object, ByVal oRefreshType As RefreshType, ByVal stTable As String, ByVal stTable2 As String,
                              ByVal iLive As Integer, ByVal bOption1 As Boolean, ByVal stList1 As String, ByVal bOption2 As Boolean, ByVal stList2 As String,
                              ByVal dDate As Date, ByVal bOption3 As Boolean, ByVal stList3 As String, ByVal bOption4 As Boolean)
        If Not String.IsNullOrEmpty(stTable) Then Load_TSORows(oDataSetMain, stTable, stList1, stList2, dDate)
        If String.IsNullOrEmpty(stTable2) Then Return
        If oDataSetMain.Tables.Contains(stTable2) Then oDataSetMain.Tables(stTable2).Clear() Else oDataSetMain.Tables.Add(stTable2)
    End Sub

    ''' <summary>
    ''' Loads into stTable of oDts the rows of TransactionSecurityOrigin of the accounts stAccounts and the securities
    ''' stSecurities (ids joined by commas; empty: all) dated on or before dDate, with the security again under the names
    ''' its readers use (securityid, idsecurity, iIdSecurity, SECURITYVIEW), the date as iDateRef, and for the account
    ''' state (027) the date as DateRevision and DateOperation, the value date as DateEffect, the security as
    ''' PositionInView and the account's currency as TGVA_Currency.
    ''' </summary>
    Private Sub Load_TSORows(ByVal oDts As DataSet, ByVal stTable As String, ByVal stAccounts As String, ByVal stSecurities As String, ByVal dDate As Date)
        Dim oParameters As New ParametersSQL
        oParameters.Add("@end", FormatDate_TimeToBdd(dDate.Date.AddDays(1).AddSeconds(-1)))
        LoadTableBddInTableDts(stTable, "SELECT t.*, t.IdSecurityStock AS securityid, t.IdSecurityStock AS idsecurity, t.IdSecurityStock AS iIdSecurity, t.IdSecurityStock AS SECURITYVIEW, " &
                               "t.DateDetachment AS iDateRef, t.DateDetachment AS DateRevision, t.IdSecurityStock AS PositionInView, a.Sit AS TGVA_Currency, t.DateDetachment AS DateOperation, " &
                               "t.DateReceipt AS DateEffect FROM TransactionSecurityOrigin t LEFT JOIN Account a ON a.IdAccount = t.IdAccount WHERE t.DateDetachment <= @end" & Get_TSOFilter("t.IdAccount", "@a", stAccounts, oParameters) &
                               Get_TSOFilter("t.IdSecurityStock", "@s", stSecurities, oParameters) & " ORDER BY t.IdAccount, t.IdSecurityStock, t.DateDetachment, t.Id", oConnection, oDts, oParameters)
    End Sub

    ''' <summary>" AND stColumn IN (...)" with the ids of stIds (joined by commas) as parameters stPrefix0, stPrefix1...; empty when it holds none.</summary>
    Private Function Get_TSOFilter(ByVal stColumn As String, ByVal stPrefix As String, ByVal stIds As String, ByVal oParameters As ParametersSQL) As String
        Dim oNames As New List(Of String)
        For Each stId As String In If(stIds, String.Empty).Split(","c)
            Dim iId As Integer
            If Not Integer.TryParse(stId.Trim.Trim("'"c), iId) Then Continue For
            oNames.Add(stPrefix & oNames.Count)
            oParameters.Add(oNames(oNames.Count - 1), iId, DbType.Int32)
        Next
        Return If(oNames.Count = 0, String.Empty, " AND " & stColumn & " IN (" & String.Join(",", oNames) & ")")
    End Function

    ''' <summary>
    ''' The balance (or, bGain, the gain) at dDate of a row of security transactions (TransactionSecurityOrigin, or a
    ''' position SecurityTSBuild makes): the quantity (negative for a sale) times the last price of the security on
    ''' or before dDate (SecurityPrice; none: the row's price) at the rate dcRate; the gain takes off the amount paid (026
    ''' writes a buy's amount negative) at the rate of its day dcRateCreate. Rounded to iNbDecimal; 0 for a row dated
    ''' after dDate.
    ''' </summary>
    Public Function Get_TSBalanceOrGain(ByVal bGain As Boolean, ByVal oRow As DataRow, ByVal dDate As Date, ByVal dcRate As Decimal, ByVal dcRateCreate As Decimal, ByVal iNbDecimal As Integer) As Decimal
        If FormatDate_BddToDate(oRow("DateDetachment").ToString).Date > dDate.Date Then Return 0D
        Dim dcSign As Decimal = If(CInt(oRow("Status")) = TSStatus.Sell, -1D, 1D)
        Dim dcNb As Decimal = dcSign * CDec(If(IsDBNull(oRow("NbSecurity")), 0D, oRow("NbSecurity")))
        Dim dcPrice As Decimal = Get_SecurityPriceAt(CInt(oRow("IdSecurityStock")), dDate, CDec(If(IsDBNull(oRow("Value")), 0D, oRow("Value"))))
        Dim dcBalance As Decimal = dcNb * dcPrice * dcRate
        If bGain Then dcBalance -= dcSign * Math.Abs(CDec(If(IsDBNull(oRow("Amount")), 0D, oRow("Amount")))) * dcRateCreate
        Return Math.Round(dcBalance, iNbDecimal)
    End Function

    ''' <summary>The last (bFirst: the first) price of the security on or before dDate (SecurityPrice), dcDefault when it has none.</summary>
    Private Function Get_SecurityPriceAt(ByVal iIdSecurity As Integer, ByVal dDate As Date, ByVal dcDefault As Decimal, Optional ByVal bFirst As Boolean = False) As Decimal
        Dim oParameters As New ParametersSQL
        oParameters.Add("@id", iIdSecurity, DbType.Int32)
        oParameters.Add("@date", FormatDate_DateToBdd(dDate.Date))
        Dim oPrice As Object = Nothing
        ExecuteSQLScalar("SELECT Value FROM SecurityPrice WHERE IdSecurity = @id AND Date <= @date ORDER BY Date" & If(bFirst, String.Empty, " DESC") & " LIMIT 1", oConnection, oPrice, False, oParameters)
        Return If(oPrice Is Nothing OrElse IsDBNull(oPrice), dcDefault, CDec(oPrice))
    End Function

    ''' <summary>
    ''' The payment the security transactions of the accounts stAccounts (ids joined by commas) use most (None when
    ''' they have none), and in iNb the number of their transactions that use it.
    ''' </summary>
    Public Function Get_TSOPaymentDefault(ByVal stAccounts As String, Optional ByRef iNb As Integer = 0) As TSPayment
        Dim oIds As New List(Of String)
        For Each stId As String In If(stAccounts, String.Empty).Split(","c)
            If IsIntegerEx(stId.Trim) Then oIds.Add(CInt(stId.Trim).ToString(Globalization.CultureInfo.InvariantCulture))
        Next
        iNb = 0
        If oIds.Count = 0 Then Return TSPayment.None
        Dim oDts As New DataSet
        LoadTableBddInTableDts("TSO_Payment", "SELECT TSPayment, COUNT(*) AS Nb FROM TransactionSecurityOrigin WHERE IdAccount IN (" & String.Join(",", oIds) & ") GROUP BY TSPayment ORDER BY Nb DESC LIMIT 1", oConnection, oDts)
        If oDts.Tables("TSO_Payment").Rows.Count = 0 Then Return TSPayment.None
        iNb = CInt(oDts.Tables("TSO_Payment").Rows(0)("Nb"))
        Return CType(CInt(oDts.Tables("TSO_Payment").Rows(0)("TSPayment")), TSPayment)
    End Function

End Module
