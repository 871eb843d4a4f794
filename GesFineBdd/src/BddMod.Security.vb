' The securities' transactions as several parts ask them (011, 021, 022, 024, 026, 027, 029, 030, 031).
' Their tables are hidden in 026_MainSecurityTS, so only what the callers show can be written here: the
' payment kinds they name, and the result tables SecurityTSLoad hands them. The owner of 026 joins the rest.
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
    ''' Loads the securities' transactions into the table stTable of oDataSetMain (and stTable2 when given),
    ''' which the callers read and then remove. The transaction tables it reads are hidden in 026: it makes the
    ''' two tables (empty) and loads nothing.
    ''' </summary>
    Public Sub SecurityTSLoad(ByVal oId1 As Object, ByVal oId2 As Object, ByVal oRefreshType As RefreshType, ByVal stTable As String, ByVal stTable2 As String,
                              ByVal iLive As Integer, ByVal bOption1 As Boolean, ByVal stList1 As String, ByVal bOption2 As Boolean, ByVal stList2 As String,
                              ByVal dDate As Date, ByVal bOption3 As Boolean, ByVal stList3 As String, ByVal bOption4 As Boolean)
        For Each stName As String In {stTable, stTable2}
            If String.IsNullOrEmpty(stName) Then Continue For
            If oDataSetMain.Tables.Contains(stName) Then oDataSetMain.Tables(stName).Clear() Else oDataSetMain.Tables.Add(stName)
        Next
    End Sub

    ''' <summary>The balance (or gain, bGain) of a security transaction row at a date: its columns are hidden in 026.</summary>
    Public Function Get_TSBalanceOrGain(ByVal bGain As Boolean, ByVal oRow As DataRow, ByVal dDate As Date, ByVal dcRate As Decimal, ByVal dcRateCreate As Decimal, ByVal iNbDecimal As Integer) As Decimal
        Throw New NotSupportedException("Get_TSBalanceOrGain: the security transactions' columns are hidden in 026_MainSecurityTS.")
    End Function

    ''' <summary>The default payment of the security transactions of the accounts stAccounts: their table is hidden in 026.</summary>
    Public Function Get_TSOPaymentDefault(ByVal stAccounts As String, ByRef iNb As Integer) As TSPayment
        Throw New NotSupportedException("Get_TSOPaymentDefault: the security transactions' table is hidden in 026_MainSecurityTS.")
    End Function

End Module
