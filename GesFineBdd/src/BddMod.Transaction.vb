Imports System.Globalization

' The transactions of the accounts (012_MainAccountBook). They are kept in the table [transaction], whose
' columns idLine (the id), idAccount, Kind, dDateReal, dDateCompared, bChecked (validated), bArchived,
' bCompared, idHistory and idEChequeSlave (the card) the account book names in its own SQL; the other columns
' carry the names of the fields of the structure Transaction, their texts crypted with the account's key
' (EncryptData(Get_StringId(0), Get_StringId(idAccount)), as the account book decrypts them). A debit has a
' negative dcAmount: the balance of an account is the sum of its amounts.
' The periodic transactions (015_MainBillBook, read by 012) are kept in the table TransactionPeriodic (the
' name the login gives them), columns named after the fields of the structure TransactionPeriodic.
Partial Public Module BddMod

    ''' <summary>The kind of a transaction (means of payment). Names that stand for the same kind share its value.</summary>
    Public Enum TCType
        None
        Vide = None
        UnDefine = None
        Credit
        Debit
        Cheque
        CHQ = Cheque
        AUTOMATIC_CHEQUE
        ChequePinned
        CB
        Credit_Card
        DebitCard
        DEBIT_CARD = DebitCard
        CBDeferred
        Direct_debit
        DirectDebit = Direct_debit
        Direct_credit
        Transfer
        TransferT
        TransferInternal
        TransferCredit
        TotransferDebit
        TransfertTo
        TransfertFrom
        TransfertOut
        Transfer_CB_ToCB
        Transfer_CB_ToPEA
        Transfer_PEA_ToCB
        Transfer_PEA_ToActionAccount
        Transfer_ActionAccount_ToPEA
        Transfer_Cheque_Slip
        Transfer_Check_Book
        Virement
        VirementPonctuel
        VIR_CHQ
        CT
        Move
        Cash_Withdrawal
        Withdrawal
        CR_CB_WithdrawalAccount
        Releve_Fiscal
        Versement_Interessement
        Renouvellement_Depot_Terme
        Lending
        Cession
        Universal
        ListOfAccounts_ActionAccount_Buy
        ListOfAccounts_ActionAccount_Sell
        ListOfAccounts_ActionAccount_Dividende
        ListOfAccounts_ActionAccount_Interest
        TSO
        Budget
        DebitTenvi
        DebitCheck
        DebitTransfer
        DebitRecurrent
        CreditTenvi
        CreditCheck
        CreditTransfer
        CreditRecurrent
        CheckW
        CardW
        TransW
        IntW
        DirW
        CheckWPostAcc
        DirWPostAcc
        TIP
        TRP
        TIC
        ElectronicPayment
        ONLINE_PAYMENT
        Plugin
        Collection
        Variable
        Montly
        Bank
        Exp_WithCB
        Exp_WithCheque
        EGV
        OptionAchatBuy
        OptionAchatSell
        BuySecurity
        SellSecurity
        Add
    End Enum

    ''' <summary>What a transaction is linked to (its origin). Names that stand for the same link share its value.</summary>
    Public Enum TCLinkType
        NoneL
        None = NoneL
        Vide = NoneL
        Link_AP
        CheckCrossing
        VirementLink
        Transfer
        Transfert = Transfer
        CardDebit
        TCP
        Schedule
        SCHEDULED
        EpargneVers
        PrelevCartePret
        NewTC_ModeA
        ModifyTC_WithNewValue
        Tenvi
        Budget_Copy_BudgetPayee
        Budget_Move_BudgetPayee
        Budget_Copy_Account_ReconcTenvi_Budget
        Currency
        StockChangeOrImportAddition
        TCLink
        TCFromCrFromD
        TCFromCrFromSO
        TP_TO_TP
        TCJustLink_ACCTC
        TCDeferred_ACCTC
        TCJustLink_ACCTSO
        TCDeferred_ACCTSO
        TCJustLink_TSO
        TCDeferred_TSO
        RECEIPT
        DEPOSIT
        INVESTMENT
        LOAN
        Check
        CrossAccounts
        TCCurrent
        CopyTCCurrentMemo
        PaidAccount
        StockTitles
        StockTitlesDepositWithdrawal
        SuppliesStockTitles
        CopyInvestStock
        TSO
        Security
        TypeInFromTSC
        TypeInRTC
        TypeInLTC
    End Enum

    ''' <summary>The periodicity of a periodic transaction. Only the default (one a month) is named by the code.</summary>
    Public Enum TCPType
        IsDefault
    End Enum

    ''' <summary>A transaction of an account (its texts decrypted).</summary>
    Public Structure Transaction
        Public iIdTransaction As Integer
        Public iIdAccount As Integer
        Public iIdCB As Integer
        Public iIdCH As Integer
        Public iIdCategory As Integer
        Public iIdThirdParty As Integer
        Public iIdLinkTransaction As Integer
        Public iIdLinkTCP As Integer
        Public Kind As TCType
        Public IdKind As TCLinkType
        Public dcAmount As Decimal
        Public dDateReal As Date
        Public dDateValue As Date
        Public dDateCompared As Date
        Public bArchived As Boolean
        Public bValidated As Boolean
        Public bCompared As Boolean
        Public stChequeDecrypted As String
        Public stLinkDecrypted As String
        Public stNoteDecrypted As String
        Public stIdImport As String
    End Structure

    ''' <summary>A bank statement the account book compares an account with: its date and balance, the gap found.</summary>
    Public Structure TCCompare
        Public dDateCompare As Date
        Public dcAmountCompare As Decimal
        Public dcGap As Decimal
        Public bCompareOK As Boolean
        Public bInputOK As Boolean
    End Structure

    ''' <summary>A periodic transaction: from dDateBegin (to dDateEnd when set), dDateLast the last one made.</summary>
    Public Structure TransactionPeriodic
        Public iIdTransaction As Integer
        Public iIdAccount As Integer
        Public iIdCategory As Integer
        Public iIdThirdParty As Integer
        Public iIdCB As Integer
        Public iIdLinkTransaction As Integer
        Public Kind As TCPType
        Public KindTC As TCType
        Public IdKind As TCLinkType
        Public dcAmount As Decimal
        Public dDateBegin As Date
        Public dDateLast As Date
        Public dDateEnd As Date
        Public bWorkingDay As Boolean
        Public bArchived As Boolean
        Public stLinkDecrypted As String
        Public stNoteDecrypted As String
    End Structure

    ''' <summary>The key of the texts of the transactions of the account iIdAccount.</summary>
    Private Function Get_TransactionCrypt(ByVal iIdAccount As Integer) As GesFineClass.EncryptData
        Return New GesFineClass.EncryptData(Get_StringId(0, Integer.MaxValue), Get_StringId(iIdAccount, Integer.MaxValue))
    End Function

    ''' <summary>A text as an SQL literal ('...' or NULL when empty).</summary>
    Private Function Get_TransactionSQLText(ByVal stText As String) As String
        If String.IsNullOrEmpty(stText) Then Return "NULL"
        Return "'" & SQLQuoteSecure(stText) & "'"
    End Function

    ''' <summary>A date as an SQL literal (NULL when not set).</summary>
    Private Function Get_TransactionSQLDate(ByVal dDate As Date) As String
        If dDate = Date.MinValue Then Return "NULL"
        Return "'" & FormatDate_DateToBdd(dDate) & "'"
    End Function

    ''' <summary>An id as an SQL literal (NULL when 0).</summary>
    Private Function Get_TransactionSQLId(ByVal iId As Integer) As String
        If iId = 0 Then Return "NULL"
        Return iId.ToString(CultureInfo.InvariantCulture)
    End Function

    ''' <summary>
    ''' The statement that adds the transaction oTC to [transaction] (its texts crypted with the account's key). The
    ''' callers join several of them and run them at once; when bExecute it is run here, and String.Empty is returned
    ''' when it fails.
    ''' </summary>
    Public Function Add_TransactionCurrent(ByVal oTC As Transaction, ByVal bExecute As Boolean) As String
        Dim oCrypt As GesFineClass.EncryptData = Get_TransactionCrypt(oTC.iIdAccount)
        Dim dDateValue As Date = If(oTC.dDateValue = Date.MinValue, oTC.dDateReal, oTC.dDateValue)
        Dim stSQL As String = "INSERT INTO [transaction] (idAccount, Kind, IdKind, dDateReal, dDateValue, dDateCompared, dcAmount, bChecked, bArchived, bCompared, idEChequeSlave, iIdCH, iIdCategory, iIdThirdParty, iIdLinkTransaction, iIdLinkTCP, stChequeCrypted, stLinkCrypted, stNoteCrypted, stIdImport) VALUES (" &
            oTC.iIdAccount.ToString(CultureInfo.InvariantCulture) & ", " &
            CInt(oTC.Kind).ToString(CultureInfo.InvariantCulture) & ", " &
            CInt(oTC.IdKind).ToString(CultureInfo.InvariantCulture) & ", " &
            Get_TransactionSQLDate(oTC.dDateReal.Date) & ", " &
            Get_TransactionSQLDate(dDateValue.Date) & ", " &
            Get_TransactionSQLDate(oTC.dDateCompared) & ", " &
            oTC.dcAmount.ToString(CultureInfo.InvariantCulture) & ", " &
            Get_BoolToSQL(oTC.bValidated) & ", " &
            Get_BoolToSQL(oTC.bArchived) & ", " &
            Get_BoolToSQL(oTC.bCompared) & ", " &
            Get_TransactionSQLId(oTC.iIdCB) & ", " &
            Get_TransactionSQLId(oTC.iIdCH) & ", " &
            oTC.iIdCategory.ToString(CultureInfo.InvariantCulture) & ", " &
            Get_TransactionSQLId(oTC.iIdThirdParty) & ", " &
            Get_TransactionSQLId(oTC.iIdLinkTransaction) & ", " &
            Get_TransactionSQLId(oTC.iIdLinkTCP) & ", " &
            Get_TransactionSQLText(If(String.IsNullOrEmpty(oTC.stChequeDecrypted), String.Empty, oCrypt.EncryptData(oTC.stChequeDecrypted))) & ", " &
            Get_TransactionSQLText(If(String.IsNullOrEmpty(oTC.stLinkDecrypted), String.Empty, oCrypt.EncryptData(oTC.stLinkDecrypted))) & ", " &
            Get_TransactionSQLText(If(String.IsNullOrEmpty(oTC.stNoteDecrypted), String.Empty, oCrypt.EncryptData(oTC.stNoteDecrypted))) & ", " &
            Get_TransactionSQLText(oTC.stIdImport) & ");"
        If bExecute AndAlso Not ExecuteSQLNonQuery(stSQL, oConnection, True, True, False) Then Return String.Empty
        Return stSQL
    End Function

    ''' <summary>The transaction iIdTransaction of [transaction] (texts decrypted); an empty one when it is not there.</summary>
    Public Function Get_TCData(ByVal iIdTransaction As Integer) As Transaction
        Dim oTC As New Transaction With {.stChequeDecrypted = String.Empty, .stLinkDecrypted = String.Empty, .stNoteDecrypted = String.Empty, .stIdImport = String.Empty}
        Dim oParameters As New ParametersSQL
        oParameters.Add("@id", iIdTransaction, DbType.Int32)
        LoadTableBddInTableDts("Transaction_Data", "SELECT * FROM [transaction] WHERE idLine = @id", oConnection, oDataSetMain, oParameters)
        Dim oTable As DataTable = oDataSetMain.Tables("Transaction_Data")
        If oTable.Rows.Count > 0 Then
            Dim oRow As DataRow = oTable.Rows(0)
            Dim iId As Func(Of String, Integer) = Function(stColumn) CInt(If(Get_RowValue(oRow, stColumn), 0))
            oTC.iIdTransaction = iId("idLine")
            oTC.iIdAccount = iId("idAccount")
            oTC.iIdCB = iId("idEChequeSlave")
            oTC.iIdCH = iId("iIdCH")
            oTC.iIdCategory = iId("iIdCategory")
            oTC.iIdThirdParty = iId("iIdThirdParty")
            oTC.iIdLinkTransaction = iId("iIdLinkTransaction")
            oTC.iIdLinkTCP = iId("iIdLinkTCP")
            oTC.Kind = CType(iId("Kind"), TCType)
            oTC.IdKind = CType(iId("IdKind"), TCLinkType)
            oTC.dcAmount = CDec(If(Get_RowValue(oRow, "dcAmount"), 0D))
            oTC.dDateReal = Get_RowDate(Get_RowValue(oRow, "dDateReal"))
            oTC.dDateValue = Get_RowDate(Get_RowValue(oRow, "dDateValue"))
            If Get_RowValue(oRow, "dDateCompared") IsNot Nothing Then oTC.dDateCompared = Get_RowDate(Get_RowValue(oRow, "dDateCompared"))
            oTC.bValidated = CBool(If(Get_RowValue(oRow, "bChecked"), False))
            oTC.bArchived = CBool(If(Get_RowValue(oRow, "bArchived"), False))
            oTC.bCompared = CBool(If(Get_RowValue(oRow, "bCompared"), False))
            Dim oCrypt As GesFineClass.EncryptData = Get_TransactionCrypt(oTC.iIdAccount)
            Dim stText As Func(Of String, String) = Function(stColumn) If(Get_RowValue(oRow, stColumn) Is Nothing, String.Empty, oCrypt.DecryptData(CStr(Get_RowValue(oRow, stColumn))))
            oTC.stChequeDecrypted = stText("stChequeCrypted")
            oTC.stLinkDecrypted = stText("stLinkCrypted")
            oTC.stNoteDecrypted = stText("stNoteCrypted")
            oTC.stIdImport = CStr(If(Get_RowValue(oRow, "stIdImport"), String.Empty))
        End If
        oDataSetMain.Tables.Remove(oTable)
        Return oTC
    End Function

    ''' <summary>The balance of the account iIdAccount on dDate (the sum of the amounts of its transactions up to that day).</summary>
    Public Function Get_TCBalanceAtDate(ByVal iIdAccount As Integer, ByVal dDate As Date) As Decimal
        Dim oParameters As New ParametersSQL
        oParameters.Add("@account", iIdAccount, DbType.Int32)
        oParameters.Add("@date", FormatDate_DateToBdd(dDate.Date))
        Return CDec(If(Get_Scalar("SELECT SUM(dcAmount) FROM [transaction] WHERE idAccount = @account AND dDateReal <= @date", oParameters), 0D))
    End Function

    ''' <summary>The periodic transaction iIdTCP of TransactionPeriodic (texts decrypted); an empty one when it is not there.</summary>
    Public Function Get_TCPData(ByVal iIdTCP As Integer) As TransactionPeriodic
        Dim oTCP As New TransactionPeriodic With {.stLinkDecrypted = String.Empty, .stNoteDecrypted = String.Empty}
        Dim oParameters As New ParametersSQL
        oParameters.Add("@id", iIdTCP, DbType.Int32)
        LoadTableBddInTableDts("TransactionPeriodic_Data", "SELECT * FROM TransactionPeriodic WHERE iIdTransaction = @id", oConnection, oDataSetMain, oParameters)
        Dim oTable As DataTable = oDataSetMain.Tables("TransactionPeriodic_Data")
        If oTable.Rows.Count > 0 Then oTCP = Get_TCPFromDataRow(oTable.Rows(0))
        oDataSetMain.Tables.Remove(oTable)
        Return oTCP
    End Function

    Private Function Get_TCPFromDataRow(ByVal oRow As DataRow) As TransactionPeriodic
        Dim iId As Func(Of String, Integer) = Function(stColumn) CInt(If(Get_RowValue(oRow, stColumn), 0))
        Dim oTCP As New TransactionPeriodic
        oTCP.iIdTransaction = iId("iIdTransaction")
        oTCP.iIdAccount = iId("iIdAccount")
        oTCP.iIdCategory = iId("iIdCategory")
        oTCP.iIdThirdParty = iId("iIdThirdParty")
        oTCP.iIdCB = iId("iIdCB")
        oTCP.iIdLinkTransaction = iId("iIdLinkTransaction")
        oTCP.Kind = CType(iId("Kind"), TCPType)
        oTCP.KindTC = CType(iId("KindTC"), TCType)
        oTCP.IdKind = CType(iId("IdKind"), TCLinkType)
        oTCP.dcAmount = CDec(If(Get_RowValue(oRow, "dcAmount"), 0D))
        oTCP.dDateBegin = Get_RowDate(Get_RowValue(oRow, "dDateBegin"))
        If Get_RowValue(oRow, "dDateLast") IsNot Nothing Then oTCP.dDateLast = Get_RowDate(Get_RowValue(oRow, "dDateLast"))
        If Get_RowValue(oRow, "dDateEnd") IsNot Nothing Then oTCP.dDateEnd = Get_RowDate(Get_RowValue(oRow, "dDateEnd"))
        oTCP.bWorkingDay = CBool(If(Get_RowValue(oRow, "bWorkingDay"), False))
        oTCP.bArchived = CBool(If(Get_RowValue(oRow, "bArchived"), False))
        Dim oCrypt As GesFineClass.EncryptData = Get_TransactionCrypt(oTCP.iIdAccount)
        oTCP.stLinkDecrypted = If(Get_RowValue(oRow, "stLinkCrypted") Is Nothing, String.Empty, oCrypt.DecryptData(CStr(Get_RowValue(oRow, "stLinkCrypted"))))
        oTCP.stNoteDecrypted = If(Get_RowValue(oRow, "stNoteCrypted") Is Nothing, String.Empty, oCrypt.DecryptData(CStr(Get_RowValue(oRow, "stNoteCrypted"))))
        Return oTCP
    End Function

    ''' <summary>The date of the occurrence after dDate of a periodic transaction of periodicity eKind.</summary>
    Public Function Get_TCPDateNext(ByVal eKind As TCPType, ByVal dDate As Date) As Date
        Return dDate.AddMonths(1)
    End Function

    ''' <summary>
    ''' Adds to [transaction] the occurrences of the periodic transactions of the accounts of the holder iIdHolder
    ''' (TA_account) that fell due since the last one made, up to today (and to their end date when set); a
    ''' periodic transaction "on a working day" falling on a week-end takes the next Monday as its value date. The
    ''' date of the last occurrence made is kept in dDateLast. What oIdSession (a session, a connection or a number
    ''' by the callers), oCulture and bLoading stand for is not known: they change nothing.
    ''' </summary>
    Public Sub UpdateTransactionPeriodic(ByVal oIdSession As Object, ByVal iIdHolder As Integer, ByVal oCulture As CultureInfo, ByVal bLoading As Boolean)
        Dim oParameters As New ParametersSQL
        oParameters.Add("@holder", iIdHolder, DbType.Int32)
        LoadTableBddInTableDts("TransactionPeriodic_Update", "SELECT * FROM TransactionPeriodic WHERE bArchived = 0 AND iIdAccount IN (SELECT id_account FROM TA_account WHERE id_holder = @holder)", oConnection, oDataSetMain, oParameters)
        Dim oSQL As New Text.StringBuilder
        For Each oRow As DataRow In oDataSetMain.Tables("TransactionPeriodic_Update").Rows
            Dim oTCP As TransactionPeriodic = Get_TCPFromDataRow(oRow)
            Dim dNext As Date = If(oTCP.dDateLast = Date.MinValue, oTCP.dDateBegin.Date, Get_TCPDateNext(oTCP.Kind, oTCP.dDateLast.Date))
            Add_TCPDueTransactions(oTCP, dNext, oSQL)
        Next
        oDataSetMain.Tables.Remove("TransactionPeriodic_Update")
        If oSQL.Length > 0 Then ExecuteSQLNonQuery(oSQL.ToString, oConnection, True, True, True)
    End Sub

    ''' <summary>
    ''' Appends to oSQL the transactions of the periodic transaction oTCP that fall due from dNext up to today (and its
    ''' end date), value date moved to the Monday for a working-day one, and the UPDATE of its last date.
    ''' </summary>
    Private Sub Add_TCPDueTransactions(ByVal oTCP As TransactionPeriodic, ByVal dNext As Date, ByVal oSQL As Text.StringBuilder)
        Dim dLast As Date = oTCP.dDateLast
        While dNext <= Date.Today AndAlso (oTCP.dDateEnd = Date.MinValue OrElse dNext <= oTCP.dDateEnd.Date)
            Dim oTC As New Transaction
            oTC.iIdAccount = oTCP.iIdAccount
            oTC.iIdCB = oTCP.iIdCB
            oTC.iIdCategory = oTCP.iIdCategory
            oTC.iIdThirdParty = oTCP.iIdThirdParty
            oTC.iIdLinkTCP = oTCP.iIdTransaction
            oTC.Kind = oTCP.KindTC
            oTC.IdKind = TCLinkType.TCP
            oTC.dcAmount = oTCP.dcAmount
            oTC.dDateReal = dNext
            oTC.dDateValue = dNext
            If oTCP.bWorkingDay Then
                If dNext.DayOfWeek = DayOfWeek.Saturday Then oTC.dDateValue = dNext.AddDays(2)
                If dNext.DayOfWeek = DayOfWeek.Sunday Then oTC.dDateValue = dNext.AddDays(1)
            End If
            oTC.stLinkDecrypted = oTCP.stLinkDecrypted
            oTC.stNoteDecrypted = oTCP.stNoteDecrypted
            oSQL.AppendLine(Add_TransactionCurrent(oTC, False))
            dLast = dNext
            dNext = Get_TCPDateNext(oTCP.Kind, dNext)
        End While
        If dLast <> oTCP.dDateLast Then
            oSQL.AppendLine("UPDATE TransactionPeriodic SET dDateLast = " & Get_TransactionSQLDate(dLast) & " WHERE iIdTransaction = " & oTCP.iIdTransaction.ToString(CultureInfo.InvariantCulture) & ";")
        End If
    End Sub

    ''' <summary>
    ''' Brings up to date the interest of the paid accounts (life insurance, loan; not archived) of the holder
    ''' iIdHolder: to term (UpdatePaidAccountToTerm) or by period up to today (UpdatePaidAccountByPeriod), as the
    ''' account dialog does when such an account is saved. oIdSession and bShowError change nothing (not known).
    ''' </summary>
    Public Sub UpdatePaidAccount(ByVal oIdSession As Object, ByVal iIdHolder As Integer, ByVal oCulture As CultureInfo, ByVal bLoading As Boolean, ByVal bShowError As Boolean)
        Dim oParameters As New ParametersSQL
        oParameters.Add("@holder", iIdHolder, DbType.Int32)
        LoadTableBddInTableDts("PaidAccount_Update", "SELECT * FROM TA_account WHERE id_holder = @holder AND Archiver = 0", oConnection, oDataSetMain, oParameters)
        Dim oAccounts As New List(Of AccountHolder)
        For Each oRow As DataRow In oDataSetMain.Tables("PaidAccount_Update").Rows
            oAccounts.Add(Get_AccountStructureFromDataRow(oRow))
        Next
        oDataSetMain.Tables.Remove("PaidAccount_Update")
        For Each oAccount As AccountHolder In oAccounts
            If oAccount.Kind <> AType.LifeInsurance AndAlso oAccount.Kind <> AType.Loan Then Continue For
            If CType(oAccount.KindPaid, APaidType) = APaidType.Debit Then
                UpdatePaidAccountToTerm(oAccount.iIdAccount, oAccount.iNbDecimalMax, oAccount.iNbMonthToDisplayTCP, oAccount.dDateBeginToTerm, oAccount.dcInitialBalance, oAccount.iNbMonthToTerm, oAccount.dcRateToTerm, False)
            Else
                UpdatePaidAccountByPeriod(oIdSession, oAccount.iIdAccount, oAccount.iNbDecimalMax, oAccount.iNbMonthToDisplayTCP, oAccount.ValuePeriodByPeriod, oAccount.PaymentDateByPeriod, Date.Today, oCulture, bLoading, bShowError)
            End If
        Next
    End Sub

    ''' <summary>
    ''' The interest of the account iIdAccount paid to term: dcInitialBalance placed on dDateBegin for iNbMonth months
    ''' at dcRate % a year (Get_InterestAccountToTerm) is one credit (link PaidAccount) on the term date, which takes
    ''' the place of the one made before. iNbMonthDisplay and bShowError change nothing (not known).
    ''' </summary>
    Public Sub UpdatePaidAccountToTerm(ByVal iIdAccount As Integer, ByVal iNbDecimalMax As Integer, ByVal iNbMonthDisplay As Integer, ByVal dDateBegin As Date, ByVal dcInitialBalance As Decimal, ByVal iNbMonth As Integer, ByVal dcRate As Decimal, ByVal bShowError As Boolean)
        Dim stSQL As String = "DELETE FROM [transaction] WHERE idAccount = " & iIdAccount.ToString(CultureInfo.InvariantCulture) & " AND IdKind = " & CInt(TCLinkType.PaidAccount).ToString(CultureInfo.InvariantCulture) & ";"
        Dim dcInterest As Decimal = Get_InterestAccountToTerm(iNbDecimalMax, dcInitialBalance, iNbMonth, dcRate)
        If dcInterest <> 0 Then
            Dim oTC As New Transaction With {.iIdAccount = iIdAccount, .Kind = TCType.Credit, .IdKind = TCLinkType.PaidAccount, .dcAmount = dcInterest, .dDateReal = dDateBegin.Date.AddMonths(iNbMonth), .dDateValue = dDateBegin.Date.AddMonths(iNbMonth)}
            stSQL &= Environment.NewLine & Add_TransactionCurrent(oTC, False)
        End If
        ExecuteSQLNonQuery(stSQL, oConnection, True, True, True)
    End Sub

    ''' <summary>
    ''' The interest of the account iIdAccount paid by period: from dDateBegin, one credit (link PaidAccount) at the
    ''' end of each period (month, trimester or year: ePaymentDate, else eValuePeriod) up to iNbMonthDisplay months
    ''' ahead, each the interest of the period from the account's rates (Get_InterestAccountByPeriod); they take the
    ''' place of those made before from dDateBegin on. oIdScenario, bLoading and bShowError change nothing.
    ''' </summary>
    Public Sub UpdatePaidAccountByPeriod(ByVal oIdScenario As Object, ByVal iIdAccount As Integer, ByVal iNbDecimalMax As Integer, ByVal iNbMonthDisplay As Integer, ByVal eValuePeriod As Object, ByVal ePaymentDate As Object, ByVal dDateBegin As Date, ByVal oCulture As CultureInfo, ByVal bLoading As Boolean, ByVal bShowError As Boolean)
        Dim iNbMonthPeriod As Integer
        Select Case CInt(If(CInt(ePaymentDate) <> APaidPaymentDate.None, ePaymentDate, eValuePeriod))
            Case APaidPaymentDate.EndOfMonth : iNbMonthPeriod = 1
            Case APaidPaymentDate.EndOfTrimester : iNbMonthPeriod = 3
            Case APaidPaymentDate.EndOfYear : iNbMonthPeriod = 12
            Case Else : Return
        End Select
        Dim oSQL As New Text.StringBuilder
        oSQL.AppendLine("DELETE FROM [transaction] WHERE idAccount = " & iIdAccount.ToString(CultureInfo.InvariantCulture) & " AND IdKind = " & CInt(TCLinkType.PaidAccount).ToString(CultureInfo.InvariantCulture) & " AND dDateReal >= " & Get_TransactionSQLDate(dDateBegin.Date) & ";")
        Dim dEnd As Date = Date.Today.AddMonths(Math.Max(iNbMonthDisplay, 0))
        ' The end of the period that holds dDateBegin: the last day of its month, trimester or year.
        Dim dPeriodEnd As Date = New Date(dDateBegin.Year, If(iNbMonthPeriod = 12, 1, ((dDateBegin.Month - 1) \ iNbMonthPeriod) * iNbMonthPeriod + 1), 1).AddMonths(iNbMonthPeriod).AddDays(-1)
        Dim dcInterestAmount As Decimal
        Dim dcPaid As Decimal = Get_InterestAccountByPeriod(0, iIdAccount, iNbDecimalMax, CType(eValuePeriod, APaidValuePeriod), CType(ePaymentDate, APaidPaymentDate), oCulture, bLoading, dDateBegin.Date, dcInterestAmount)
        While dPeriodEnd <= dEnd
            Dim dcTotal As Decimal = Get_InterestAccountByPeriod(0, iIdAccount, iNbDecimalMax, CType(eValuePeriod, APaidValuePeriod), CType(ePaymentDate, APaidPaymentDate), oCulture, bLoading, dPeriodEnd, dcInterestAmount)
            If dcTotal - dcPaid <> 0 Then
                Dim oTC As New Transaction With {.iIdAccount = iIdAccount, .Kind = TCType.Credit, .IdKind = TCLinkType.PaidAccount, .dcAmount = dcTotal - dcPaid, .dDateReal = dPeriodEnd, .dDateValue = dPeriodEnd}
                oSQL.AppendLine(Add_TransactionCurrent(oTC, False))
            End If
            dcPaid = dcTotal
            dPeriodEnd = dPeriodEnd.AddDays(1).AddMonths(iNbMonthPeriod).AddDays(-1)
        End While
        ExecuteSQLNonQuery(oSQL.ToString, oConnection, True, True, True)
    End Sub

    ''' <summary>
    ''' The cheque numbers and notes of the transactions of the holder iIdHolder's accounts, decrypted (data set table
    ''' TC_ChequeNoteList: IdAccount, Cheque, Note). What bRefresh asks for is not known.
    ''' </summary>
    Public Sub Get_TC_ChequeNoteList(ByVal bRefresh As Boolean, ByVal iIdHolder As Integer)
        Dim oParameters As New ParametersSQL
        oParameters.Add("@holder", iIdHolder, DbType.Int32)
        LoadTableBddInTableDts("TC_ChequeNoteList_Bdd", "SELECT DISTINCT idAccount, stChequeCrypted, stNoteCrypted FROM [transaction] WHERE idAccount IN (SELECT id_account FROM TA_account WHERE id_holder = @holder) AND (stChequeCrypted IS NOT NULL OR stNoteCrypted IS NOT NULL)", oConnection, oDataSetMain, oParameters)
        Dim oList As New DataTable("TC_ChequeNoteList")
        oList.Columns.Add("IdAccount", GetType(Integer))
        oList.Columns.Add("Cheque", GetType(String))
        oList.Columns.Add("Note", GetType(String))
        For Each oRow As DataRow In oDataSetMain.Tables("TC_ChequeNoteList_Bdd").Rows
            Dim oCrypt As GesFineClass.EncryptData = Get_TransactionCrypt(CInt(oRow("idAccount")))
            oList.Rows.Add(oRow("idAccount"),
                           If(IsDBNull(oRow("stChequeCrypted")), String.Empty, oCrypt.DecryptData(oRow("stChequeCrypted").ToString)),
                           If(IsDBNull(oRow("stNoteCrypted")), String.Empty, oCrypt.DecryptData(oRow("stNoteCrypted").ToString)))
        Next
        oDataSetMain.Tables.Remove("TC_ChequeNoteList_Bdd")
        SyncLock oDataSetMain
            If oDataSetMain.Tables.Contains(oList.TableName) Then oDataSetMain.Tables.Remove(oList.TableName)
            oDataSetMain.Tables.Add(oList)
        End SyncLock
    End Sub

    ''' <summary>
    ''' The notes of the periodic transactions of the holder iIdHolder's accounts, decrypted (data set table
    ''' TCP_NoteList: IdAccount, Note). What bRefresh asks for is not known.
    ''' </summary>
    Public Sub Get_TCP_NoteList(ByVal bRefresh As Boolean, ByVal iIdHolder As Integer)
        Dim oParameters As New ParametersSQL
        oParameters.Add("@holder", iIdHolder, DbType.Int32)
        LoadTableBddInTableDts("TCP_NoteList_Bdd", "SELECT DISTINCT iIdAccount, stNoteCrypted FROM TransactionPeriodic WHERE iIdAccount IN (SELECT id_account FROM TA_account WHERE id_holder = @holder) AND stNoteCrypted IS NOT NULL", oConnection, oDataSetMain, oParameters)
        Dim oList As New DataTable("TCP_NoteList")
        oList.Columns.Add("IdAccount", GetType(Integer))
        oList.Columns.Add("Note", GetType(String))
        For Each oRow As DataRow In oDataSetMain.Tables("TCP_NoteList_Bdd").Rows
            oList.Rows.Add(oRow("iIdAccount"), Get_TransactionCrypt(CInt(oRow("iIdAccount"))).DecryptData(oRow("stNoteCrypted").ToString))
        Next
        oDataSetMain.Tables.Remove("TCP_NoteList_Bdd")
        SyncLock oDataSetMain
            If oDataSetMain.Tables.Contains(oList.TableName) Then oDataSetMain.Tables.Remove(oList.TableName)
            oDataSetMain.Tables.Add(oList)
        End SyncLock
    End Sub

    ''' <summary>
    ''' The notes of the security transactions (026_MainSecurityTS, TransactionSecurityOrigin) of the holder iIdHolder's
    ''' accounts (data set table TSO_NoteList: IdAccount, Note), as Get_TCP_NoteList gives those of the periodic ones.
    ''' </summary>
    Public Sub Get_TSO_NoteList(ByVal bRefresh As Boolean, ByVal iIdHolder As Integer)
        Dim oParameters As New ParametersSQL
        oParameters.Add("@holder", iIdHolder, DbType.Int32)
        LoadTableBddInTableDts("TSO_NoteList", "SELECT DISTINCT IdAccount, Note FROM TransactionSecurityOrigin WHERE IdAccount IN (SELECT id_account FROM TA_account WHERE id_holder = @holder) AND Note <> '' ORDER BY IdAccount, Note", oConnection, oDataSetMain, oParameters)
    End Sub

    ''' <summary>The splits of the securities (T_SecuritySplit, as 038 writes them) read again into the data set table SecuritySplit, by security and date.</summary>
    Public Sub Get_Split()
        LoadTableBddInTableDts(SecuritySplit.Name, "SELECT * FROM T_SecuritySplit ORDER BY ID_Security, SecuritySplit_CreateDate", oConnection, oDataSetMain)
    End Sub

    ''' <summary>
    ''' Builds the security transactions of the holder iIdHolder's accounts up to dDateEnd in the data set: stName2 the
    ''' transactions (TransactionSecurityOrigin) by date, stName1 the position of each account and security (quantity
    ''' held, net amount paid, last price, last date; Status Buy), whose balance or gain Get_TSBalanceOrGain gives.
    ''' </summary>
    Public Sub SecurityTSBuild(ByVal oIdSession As Object, ByVal iIdHolder As Object, ByVal stName1 As String, ByVal stName2 As String, ByVal dDateEnd As Date, ByVal bOption1 As Boolean, ByVal bOption2 As Boolean, ByVal bOption3 As Boolean, ByVal oOption4 As Object, ByVal bOption5 As Boolean, ByVal oOption6 As Object, ByVal bOption7 As Boolean)
        Dim oParameters As New ParametersSQL
        oParameters.Add("@holder", CInt(If(iIdHolder, 0)), DbType.Int32)
        oParameters.Add("@end", FormatDate_TimeToBdd(dDateEnd))
        Const stWhere As String = " FROM TransactionSecurityOrigin t WHERE t.IdAccount IN (SELECT id_account FROM TA_account WHERE id_holder = @holder) AND t.DateDetachment <= @end"
        If Not String.IsNullOrEmpty(stName2) Then LoadTableBddInTableDts(stName2, "SELECT t.*" & stWhere & " ORDER BY t.DateDetachment, t.Id", oConnection, oDataSetMain, oParameters)
        If String.IsNullOrEmpty(stName1) Then Return
        LoadTableBddInTableDts(stName1, "SELECT t.IdAccount, t.IdSecurityStock, " & CInt(TSStatus.Buy) & " AS Status, MAX(t.DateDetachment) AS DateDetachment, " &
                               "SUM(CASE t.Status WHEN " & CInt(TSStatus.Buy) & " THEN t.NbSecurity WHEN " & CInt(TSStatus.Sell) & " THEN -t.NbSecurity ELSE 0 END) AS NbSecurity, " &
                               "SUM(CASE t.Status WHEN " & CInt(TSStatus.Buy) & " THEN t.Amount WHEN " & CInt(TSStatus.Sell) & " THEN -t.Amount ELSE 0 END) AS Amount, " &
                               "(SELECT l.Value FROM TransactionSecurityOrigin l WHERE l.IdAccount = t.IdAccount AND l.IdSecurityStock = t.IdSecurityStock AND l.DateDetachment <= @end ORDER BY l.DateDetachment DESC, l.Id DESC LIMIT 1) AS Value" &
                               stWhere & " GROUP BY t.IdAccount, t.IdSecurityStock", oConnection, oDataSetMain, oParameters)
    End Sub

#Region "Transactions: accounts, dates, kinds (012, 015, 026)"

    ''' <summary>The state of a security transaction (026): sold or closed ones are not modified from the account book.</summary>
    Public Enum TSOStatus
        None
        Sold
        Closed
    End Enum

    ''' <summary>A security transaction (026_MainSecurityTS, table TransactionSecurityOrigin).</summary>
    Public Structure TransactionSecurityOrigin
        Public iIdTSO As Integer
        Public iIdSecurity As Integer
        Public iIdAccount As Integer
        Public iIdLinkTransaction As Integer
        Public oStatus As Object
        Public dDate As Date
        Public dDateReceipt As Date
        Public dcNb As Decimal
        Public dcValue As Decimal
        Public dcOption As Decimal
        Public bNeedUpdateData As Boolean
        Public stNoteDecrypted As String
    End Structure

    ''' <summary>A line of a bank file to import (F_TCI): the transaction and the texts of its card, category and markers.</summary>
    Public Structure TransactionImport
        Public strTransaction As Transaction
        Public stCB As String
        Public stCategory As String
        Public stSubCategory As String
        Public stMarker As String
        Public stIdMarker As String
        Public stIdValueSubCat As String
    End Structure

    ''' <summary>A line of the category split of a transaction and what to do with it.</summary>
    Public Structure CategoryRepart
        Public iIdRepart As Integer
        Public iIdTC As Integer
        Public iIdSubCat As Integer
        Public dcAmount As Decimal
        Public stNote As String
        Public UpdateKind As UpdateType
    End Structure

    ''' <summary>The filter of the card / cheque-book combo of the account book search.</summary>
    Public Enum TCCBCheck
        None
        CB
        CheckBook
    End Enum

    ''' <summary>The kind of a line of the account book's grid (a transaction of the account, or of a linked account).</summary>
    Public Enum EtatItemType
        None
        MD
        TD
    End Enum

    ''' <summary>The account iIdAccount as the account panel gives it (TA_account of the ticked holder, else its first link).</summary>
    Public Function Get_AccountData(ByVal iIdAccount As Integer) As AccountHolder
        Dim oParameters As New ParametersSQL
        oParameters.Add("@account", iIdAccount, DbType.Int32)
        oParameters.Add("@holder", Get_IdHolderChecked(), DbType.Int32)
        LoadTableBddInTableDts("Account_Data", "SELECT * FROM TA_account WHERE id_account = @account ORDER BY (id_holder = @holder) DESC LIMIT 1", oConnection, oDataSetMain, oParameters)
        Dim oTable As DataTable = oDataSetMain.Tables("Account_Data")
        Dim oRow As DataRow = Nothing
        If oTable.Rows.Count > 0 Then oRow = oTable.Rows(0)
        If oRow Is Nothing Then
            oDataSetMain.Tables.Remove(oTable)
            Return New AccountHolder With {.stNameDecrypted = String.Empty, .stNameCrypted = String.Empty, .stCurrency = String.Empty}
        End If
        Dim oAccount As AccountHolder = Get_AccountStructureFromDataRow(oRow)
        oDataSetMain.Tables.Remove(oTable)
        Return oAccount
    End Function

    ''' <summary>The account of the transaction iIdTransaction (eKind TC/TCP; a security transaction for TSO).</summary>
    Public Function Get_AccountFromIdTransaction(ByVal iIdTransaction As Integer, ByVal eKind As TCorTCPorTSO, ByVal bShowError As Boolean) As AccountHolder
        Dim iIdAccount As Integer
        Select Case eKind
            Case TCorTCPorTSO.TCP : iIdAccount = Get_TCPData(iIdTransaction).iIdAccount
            Case TCorTCPorTSO.TSO : iIdAccount = Get_TSOData(iIdTransaction).iIdAccount
            Case Else : iIdAccount = Get_TCData(iIdTransaction).iIdAccount
        End Select
        Return Get_AccountData(iIdAccount)
    End Function

    ''' <summary>The security transaction iIdTSO (table TransactionSecurityOrigin, as 026 writes it).</summary>
    Public Function Get_TSOData(ByVal iIdTSO As Integer) As TransactionSecurityOrigin
        Dim oTSO As New TransactionSecurityOrigin With {.stNoteDecrypted = String.Empty}
        Dim oParameters As New ParametersSQL
        oParameters.Add("@id", iIdTSO, DbType.Int32)
        LoadTableBddInTableDts("TSO_Data", "SELECT * FROM TransactionSecurityOrigin WHERE Id = @id", oConnection, oDataSetMain, oParameters)
        Dim oTable As DataTable = oDataSetMain.Tables("TSO_Data")
        If oTable.Rows.Count > 0 Then
            Dim oRow As DataRow = oTable.Rows(0)
            oTSO.iIdTSO = iIdTSO
            oTSO.iIdSecurity = CInt(If(Get_RowValue(oRow, "IdSecurityStock"), 0))
            oTSO.iIdAccount = CInt(If(Get_RowValue(oRow, "IdAccount"), 0))
            oTSO.oStatus = CInt(If(Get_RowValue(oRow, "Status"), 0))
            oTSO.dDate = Get_RowDate(Get_RowValue(oRow, "DateDetachment"))
            oTSO.dDateReceipt = Get_RowDate(Get_RowValue(oRow, "DateReceipt"))
            oTSO.dcNb = CDec(If(Get_RowValue(oRow, "NbSecurity"), 0D))
            oTSO.dcValue = CDec(If(Get_RowValue(oRow, "Amount"), 0D))
            oTSO.stNoteDecrypted = CStr(If(Get_RowValue(oRow, "Note"), String.Empty))
        End If
        oDataSetMain.Tables.Remove(oTable)
        Return oTSO
    End Function

    ''' <summary>The last date the account was compared with a bank statement (Date.MinValue when never).</summary>
    Private Function Get_TCLastDateCompared(ByVal iIdAccount As Integer) As Date
        Dim oParameters As New ParametersSQL
        oParameters.Add("@account", iIdAccount, DbType.Int32)
        Dim oValue As Object = Get_Scalar("SELECT MAX(dDateCompared) FROM [transaction] WHERE idAccount = @account AND bCompared = 1", oParameters)
        If oValue Is Nothing Then Return Date.MinValue
        Return Get_RowDate(oValue)
    End Function

    ''' <summary>
    ''' Whether a transaction dated dDate may be written to the account without a question: True when the account
    ''' asks no control of the dates (oValidatedCheckDate None) or when dDate is after its last bank statement.
    ''' </summary>
    Public Function Ctrl_DateTCInfDateCompare(ByVal oAccount As AccountHolder, ByVal dDate As Date) As Boolean
        If oAccount.oValidatedCheckDate Is Nothing OrElse CInt(oAccount.oValidatedCheckDate) = ACtrlDateType.None Then Return True
        Return dDate.Date > Get_TCLastDateCompared(oAccount.iIdAccount)
    End Function

    ''' <summary>
    ''' Tells the user that dDate is before the last bank statement of the account (stMessage, stDetail, title
    ''' stCaption). An account that blocks such dates (Blocking, Date_Blocage_*) refuses (False); the others ask
    ''' whether to go on (True on Yes).
    ''' </summary>
    Public Function Ctrl_DateTCInfDateCompareReport(ByVal oAccount As AccountHolder, ByVal dDate As Date, ByVal stMessage As String, ByVal stDetail As String, ByVal stCaption As String) As Boolean
        Dim stText As String = stMessage & If(String.IsNullOrEmpty(stDetail), String.Empty, Environment.NewLine & Environment.NewLine & stDetail)
        Select Case CType(CInt(If(oAccount.oValidatedCheckDate, 0)), ACtrlDateType)
            Case ACtrlDateType.Blocking, ACtrlDateType.Date_Blocage_Historique, ACtrlDateType.Date_Blocage_Saisie, ACtrlDateType.Date_Blocage_Solde
                oMsg.ShowDialog(stText, stCaption, MessageBoxButtons.OK, MessageBoxIcon.Stop)
                Return False
            Case Else
                Return oMsg.ShowDialog(stText, stCaption, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.Yes
        End Select
    End Function

    ''' <summary>The date up to which the transactions of the account are archived (Date.MinValue when none is).</summary>
    Public Function Get_TCLastDateArchive(ByVal iIdAccount As Integer) As Date
        Dim oParameters As New ParametersSQL
        oParameters.Add("@account", iIdAccount, DbType.Int32)
        Dim oValue As Object = Get_Scalar("SELECT MAX(dDateReal) FROM [transaction] WHERE idAccount = @account AND bArchived = 1", oParameters)
        If oValue Is Nothing Then Return Date.MinValue
        Return Get_RowDate(oValue)
    End Function

    ''' <summary>The number of archived transactions of the account that were never compared with a bank statement.</summary>
    Public Function Get_TCNbArchivedNoCompared(ByVal iIdAccount As Integer) As Integer
        Dim oParameters As New ParametersSQL
        oParameters.Add("@account", iIdAccount, DbType.Int32)
        Return CInt(If(Get_Scalar("SELECT COUNT(*) FROM [transaction] WHERE idAccount = @account AND bArchived = 1 AND bCompared = 0", oParameters), 0))
    End Function

    ''' <summary>The text of a kind of transaction (text "TCType_" and the kind's name, else the name itself).</summary>
    Public Function Get_KindTransaction(ByVal eKind As TCType) As String
        Return If(oRM.GetString("TCType_" & eKind.ToString), eKind.ToString.Replace("_", " "))
    End Function

    ''' <summary>The kinds of transaction a user enters, for a credit or for a debit.</summary>
    Private Function Get_TransactionKinds(ByVal bCredit As Boolean) As TCType()
        If bCredit Then Return New TCType() {TCType.Credit, TCType.Cheque, TCType.Transfer, TCType.Direct_credit, TCType.Cash_Withdrawal, TCType.CB}
        Return New TCType() {TCType.Debit, TCType.Cheque, TCType.CB, TCType.CBDeferred, TCType.Transfer, TCType.Direct_debit, TCType.Cash_Withdrawal, TCType.TIP, TCType.ElectronicPayment}
    End Function

    ''' <summary>Fills a combo through the table stTable of oDataSetMain (Id, Name) and selects oSelected (else the first item).</summary>
    Private Sub Fill_IdNameCombo(ByVal oComboBox As ComboBox, ByVal oTable As DataTable, ByVal oSelected As Object, ByRef bGlobalInProgress As Boolean)
        bGlobalInProgress = True
        Try
            SyncLock oDataSetMain
                If oDataSetMain.Tables.Contains(oTable.TableName) Then oDataSetMain.Tables.Remove(oTable.TableName)
                oDataSetMain.Tables.Add(oTable)
            End SyncLock
            oComboBox.DataSource = Nothing
            oComboBox.DisplayMember = "Name"
            oComboBox.ValueMember = "Id"
            oComboBox.DataSource = oTable
            Dim iIndex As Integer = If(oTable.Rows.Count > 0, 0, -1)
            If oSelected IsNot Nothing AndAlso Not IsDBNull(oSelected) Then
                For i As Integer = 0 To oTable.Rows.Count - 1
                    If Object.Equals(oTable.Rows(i)("Id"), Convert.ChangeType(oSelected, oTable.Columns("Id").DataType, CultureInfo.InvariantCulture)) Then iIndex = i
                Next
            End If
            oComboBox.SelectedIndex = iIndex
        Finally
            bGlobalInProgress = False
        End Try
    End Sub

    ''' <summary>A table Id (Integer), Name for a combo; its name is stTable, else one made from the combo's name.</summary>
    Private Function New_IdNameTable(ByVal stTable As String, ByVal oComboBox As ComboBox, ByVal oIdType As Type) As DataTable
        Dim oTable As New DataTable(If(String.IsNullOrEmpty(stTable), "Combo_" & oComboBox.Name, stTable))
        oTable.Columns.Add("Id", oIdType)
        oTable.Columns.Add("Name", GetType(String))
        Return oTable
    End Function

    ''' <summary>The kinds of a credit (bCredit) or of a debit in oComboBox, eSelected selected.</summary>
    Public Sub Get_TransactionKindCombo(ByVal oComboBox As ComboBox, ByVal stTable As String, ByVal bCredit As Boolean, ByVal eSelected As Object, ByRef bGlobalInProgress As Boolean)
        Dim oTable As DataTable = New_IdNameTable(stTable, oComboBox, GetType(Integer))
        For Each eKind As TCType In Get_TransactionKinds(bCredit)
            oTable.Rows.Add(CInt(eKind), Get_KindTransaction(eKind))
        Next
        Fill_IdNameCombo(oComboBox, oTable, eSelected, bGlobalInProgress)
    End Sub

    ''' <summary>Every kind of transaction, after an empty item (-1: all kinds), for a search.</summary>
    Public Sub Get_TransactionKindComboSearch(ByVal oComboBox As ComboBox, ByVal stTable As String, ByVal eSelected As Object, ByRef bGlobalInProgress As Boolean)
        Dim oTable As DataTable = New_IdNameTable(stTable, oComboBox, GetType(Integer))
        oTable.Rows.Add(-1, String.Empty)
        For Each eKind As TCType In Get_TransactionKinds(True).Union(Get_TransactionKinds(False))
            oTable.Rows.Add(CInt(eKind), Get_KindTransaction(eKind))
        Next
        Fill_IdNameCombo(oComboBox, oTable, eSelected, bGlobalInProgress)
    End Sub

    ''' <summary>The states of a transaction for a search: (all,) not validated, validated, compared with a statement.</summary>
    Public Sub Get_TransactionStatusCombo(ByVal oComboBox As ComboBox, ByVal stTable As String, ByVal bWithAll As Boolean, ByVal oSelected As Object, ByRef bGlobalInProgress As Boolean)
        Dim oTable As DataTable = New_IdNameTable(stTable, oComboBox, GetType(Integer))
        If bWithAll Then oTable.Rows.Add(-1, String.Empty)
        oTable.Rows.Add(0, oRM.GetString("TCStatus_NotValidated"))
        oTable.Rows.Add(1, oRM.GetString("TCStatus_Validated"))
        oTable.Rows.Add(2, oRM.GetString("TCStatus_Compared"))
        Fill_IdNameCombo(oComboBox, oTable, oSelected, bGlobalInProgress)
    End Sub

    ''' <summary>
    ''' The dates of the bank statements of the account ticked in the account panel (the dates its transactions were
    ''' compared on, newest first) in oComboBox, dSelected selected; with bWithAll an empty item (no statement) first.
    ''' </summary>
    Public Sub Get_BankStatementCombo(ByVal oComboBox As ComboBox, ByVal stTable As String, ByVal bWithAll As Boolean, ByVal dSelected As Date, ByRef bGlobalInProgress As Boolean)
        Dim iIdAccount As Integer = 0
        Dim oPlugin As PluginUIInterface.IPlugin = CType(Get_Plugin("SelectAccount", False), PluginUIInterface.IPlugin)
        If oPlugin IsNot Nothing Then
            Dim oAccounts As Object = oPlugin.ReturnCheckedItem(String.Empty)
            If TypeOf oAccounts Is AccountHolder() AndAlso CType(oAccounts, AccountHolder()).Length = 1 Then iIdAccount = CType(oAccounts, AccountHolder())(0).iIdAccount
        End If
        Dim oParameters As New ParametersSQL
        oParameters.Add("@account", iIdAccount, DbType.Int32)
        LoadTableBddInTableDts("BankStatement_Bdd", "SELECT DISTINCT dDateCompared FROM [transaction] WHERE idAccount = @account AND bCompared = 1 AND dDateCompared IS NOT NULL ORDER BY dDateCompared DESC", oConnection, oDataSetMain, oParameters)
        Dim oTable As DataTable = New_IdNameTable(stTable, oComboBox, GetType(Date))
        If bWithAll Then oTable.Rows.Add(Date.MinValue, String.Empty)
        For Each oRow As DataRow In oDataSetMain.Tables("BankStatement_Bdd").Rows
            Dim dDate As Date = Get_RowDate(oRow(0))
            oTable.Rows.Add(dDate, dDate.ToShortDateString)
        Next
        oDataSetMain.Tables.Remove("BankStatement_Bdd")
        Fill_IdNameCombo(oComboBox, oTable, dSelected, bGlobalInProgress)
    End Sub

    ''' <summary>
    ''' The value date of a payment of dDate by the card iIdCB: a deferred-debit card (table CB) pays on its debit
    ''' day (DebitDay) of the month after its closing day (FixedDay), moved to the next working day when
    ''' WorkingDayDebit; other cards pay on dDate. What eKind and bShowError change is not known.
    ''' </summary>
    Public Function Get_CBDateDeferred(ByVal iIdCB As Integer, ByVal dDate As Date, ByVal eKind As TCType, ByVal bShowError As Boolean) As Date
        If iIdCB <= 0 Then Return dDate
        Dim oParameters As New ParametersSQL
        oParameters.Add("@cb", iIdCB, DbType.Int32)
        LoadTableBddInTableDts("CB_Deferred", "SELECT * FROM CB WHERE IdCB = @cb", oConnection, oDataSetMain, oParameters)
        Dim oTable As DataTable = oDataSetMain.Tables("CB_Deferred")
        Dim dResult As Date = dDate
        If oTable.Rows.Count > 0 AndAlso CBool(If(Get_RowValue(oTable.Rows(0), "DefferedDebit"), False)) Then
            Dim oRow As DataRow = oTable.Rows(0)
            Dim iFixedDay As Integer = CInt(If(Get_RowValue(oRow, "FixedDay"), 31))
            Dim iDebitDay As Integer = Math.Max(1, CInt(If(Get_RowValue(oRow, "DebitDay"), 1)))
            Dim dMonth As Date = New Date(dDate.Year, dDate.Month, 1)
            If dDate.Day > iFixedDay Then dMonth = dMonth.AddMonths(1)
            dMonth = dMonth.AddMonths(1)
            dResult = dMonth.AddDays(Math.Min(iDebitDay, Date.DaysInMonth(dMonth.Year, dMonth.Month)) - 1)
            If CBool(If(Get_RowValue(oRow, "WorkingDayDebit"), False)) Then
                While dResult.DayOfWeek = DayOfWeek.Saturday OrElse dResult.DayOfWeek = DayOfWeek.Sunday
                    dResult = dResult.AddDays(1)
                End While
            End If
        End If
        oDataSetMain.Tables.Remove(oTable)
        Return dResult
    End Function

    ''' <summary>True when one of the two values is True.</summary>
    Public Function Get_BooleanOrTrue(ByVal bValue As Boolean, ByVal bCondition As Boolean) As Boolean
        Return bValue OrElse bCondition
    End Function

    ''' <summary>
    ''' Shares dcTotal out in proportion to the values adcValues (their sum times dcRatio), each rounded to
    ''' iNbDecimal digits; the rounding rest goes to the last share, so that the shares add up to dcTotal exactly.
    ''' </summary>
    Public Function Get_ApplyRatioRoundExact(ByVal adcValues As Decimal(), ByVal dcRatio As Decimal, ByVal dcTotal As Decimal, ByVal iNbDecimal As Integer) As Decimal()
        If adcValues Is Nothing OrElse adcValues.Length = 0 Then Return New Decimal() {}
        Dim adcResult(adcValues.Length - 1) As Decimal
        Dim dcSum As Decimal = adcValues.Sum() * dcRatio
        Dim dcShared As Decimal = 0
        For i As Integer = 0 To adcValues.Length - 1
            If i = adcValues.Length - 1 Then
                adcResult(i) = dcTotal - dcShared
            Else
                adcResult(i) = If(dcSum = 0, 0D, Math.Round(dcTotal * adcValues(i) * dcRatio / dcSum, iNbDecimal, MidpointRounding.AwayFromZero))
                dcShared += adcResult(i)
            End If
        Next
        Return adcResult
    End Function

    ''' <summary>The number of occurrences of a periodic transaction of periodicity eKind from dBegin up to dDate (and to dEnd when set).</summary>
    Public Function Get_TCPNbFromDateRefToDateEnd(ByVal dBegin As Date, ByVal dEnd As Date, ByVal dDate As Date, ByVal eKind As Object) As Integer
        Dim iNb As Integer = 0
        Dim dNext As Date = dBegin.Date
        Dim dLimit As Date = If(dEnd <> Date.MinValue AndAlso dEnd < dDate, dEnd, dDate).Date
        While dNext <= dLimit
            iNb += 1
            dNext = Get_TCPDateNext(CType(CInt(If(eKind, 0)), TCPType), dNext)
        End While
        Return iNb
    End Function

    ''' <summary>
    ''' The amount of a transaction made by the periodic transaction iIdTCP was changed on dDate to dcAmount: the
    ''' periodic transaction takes it for the occurrences to come.
    ''' </summary>
    Public Sub UpdateTransactionMaturity(ByVal oHandle As IntPtr, ByVal iIdTCP As Integer, ByVal dDate As Date, ByVal dcAmount As Decimal)
        Dim oParameters As New ParametersSQL
        oParameters.Add("@id", iIdTCP, DbType.Int32)
        oParameters.Add("@amount", dcAmount, DbType.Decimal)
        ExecuteSQLNonQuery("UPDATE TransactionPeriodic SET dcAmount = @amount WHERE iIdTransaction = @id;", oConnection, True, True, False, oParameters)
    End Sub

    ''' <summary>
    ''' The statements that save the changes of the category split lines aCategoryRepart. The split's table is hidden
    ''' in 012 (its name is a hidden constant): no statement is made.
    ''' </summary>
    Public Function Get_SQLUpdateCategoryRepart(ByVal aCategoryRepart As ArrayList, ByVal eKind As TCorTCPorTSO) As String
        Return String.Empty
    End Function

    ''' <summary>
    ''' The names of the markers of the transaction iIdTransaction. The table that joins transactions to markers is
    ''' hidden in 012: none is known; stOther is left as it is.
    ''' </summary>
    Public Function Get_stMarkerFromTC(ByVal iIdTransaction As Integer, ByVal eKind As TCorTCPorTSO, Optional ByRef stOther As String = "") As String
        Return String.Empty
    End Function

    ''' <summary>The icon of a transaction's link (its document or web address stLink): the first item icon when there is one.</summary>
    Public Function Get_IconLink(ByVal oAccount As AccountHolder, ByVal stLink As String, ByVal bSmall As Boolean) As Image
        If String.IsNullOrEmpty(stLink) OrElse oIcon Is Nothing OrElse oIcon.ImageList_item Is Nothing OrElse oIcon.ImageList_item.Images.Count = 0 Then Return Nothing
        Return oIcon.ImageList_item.Images(0)
    End Function

    ''' <summary>The events (notifications) made for the transaction iIdTransaction (EventNote.Event_id_ref, type Reference).</summary>
    Public Function Get_EventFromTC(ByVal iIdTransaction As Integer) As EventNotification()
        Dim oParameters As New ParametersSQL
        oParameters.Add("@ref", iIdTransaction, DbType.Int32)
        LoadTableBddInTableDts("Event_TC", "SELECT * FROM EventNote WHERE Event_id_ref = @ref AND Event_id_f_ty = 1", oConnection, oDataSetMain, oParameters)
        Dim oTable As DataTable = oDataSetMain.Tables("Event_TC")
        Dim aoEvents As EventNotification() = oTable.Rows.Cast(Of DataRow).Select(Function(r) Get_EventFromDataRow(r)).ToArray()
        oDataSetMain.Tables.Remove(oTable)
        Return aoEvents
    End Function

    ''' <summary>
    ''' The balance of the accounts stIdAccounts (ids, comma-separated) before oDate (all their transactions when
    ''' none is given), of their validated transactions only when bValidated. oId1 and oId2 (an account book, a
    ''' split, a month and year by the callers) change nothing. 0 when no account is given.
    ''' </summary>
    Public Function Get_TCBalanceAtDate(ByVal oId1 As Object, ByVal oId2 As Object, ByVal stIdAccounts As String, ByVal oDate As Object, ByVal bValidated As Boolean) As Decimal
        Dim aiAccounts As Integer() = If(stIdAccounts, String.Empty).Split(","c).Where(Function(s) IsNumeric(s)).Select(Function(s) CInt(s)).ToArray()
        If aiAccounts.Length = 0 Then Return 0D
        Dim oParameters As New ParametersSQL
        Dim stWhere As String = "idAccount IN (" & String.Join(",", aiAccounts) & ")"
        If TypeOf oDate Is Date Then
            oParameters.Add("@date", FormatDate_DateToBdd(CDate(oDate)))
            stWhere &= " AND dDateReal < @date"
        End If
        If bValidated Then stWhere &= " AND bChecked = 1"
        Return CDec(If(Get_Scalar("SELECT SUM(dcAmount) FROM [transaction] WHERE " & stWhere, oParameters), 0D))
    End Function

    ''' <summary>
    ''' The card named stName of the account (table CB), added when the account has none of that name; its id in
    ''' iIdCB. True when the card is there.
    ''' </summary>
    Public Function CtrlAdd_CB(ByVal stTable As String, ByVal iIdAccount As Integer, ByVal stName As String, ByVal bShowError As Boolean, ByRef iIdCB As Integer) As Boolean
        If String.IsNullOrEmpty(stName) Then Return False
        Dim oParameters As New ParametersSQL
        oParameters.Add("@account", iIdAccount, DbType.Int32)
        oParameters.Add("@name", stName.Trim)
        iIdCB = CInt(If(Get_Scalar("SELECT MAX(IdCB) FROM CB WHERE IdAccount = @account AND NameCB = @name", oParameters), 0))
        If iIdCB > 0 Then Return True
        If Not ExecuteSQLNonQuery("INSERT INTO CB (IdAccount, NameCB) VALUES (@account, @name);", oConnection, bShowError, True, False, oParameters) Then Return False
        iIdCB = CInt(If(Get_Scalar("SELECT MAX(IdCB) FROM CB WHERE IdAccount = @account AND NameCB = @name", oParameters), 0))
        Return iIdCB > 0
    End Function

#End Region

#Region "Import of bank files (012)"

    ''' <summary>Where an import comes from (012 bank files, 014 the address book, 026 securities).</summary>
    Public Enum ImportOriginType
        ImportOriginType_TD
        ImportFromMain
        Security
    End Enum

    ''' <summary>
    ''' Reads the lines of a bank file (oLines: its lines, fields split by the format's separator) into the staging
    ''' table oTable (its columns in the order of the fields; a field that does not fit its column's type stays
    ''' empty). iNbRecord: the lines read; bAutomatic: True when there is something to review. The other arguments
    ''' (lists of duplicates and dates, statement numbers, categories) are read from tables whose names are hidden in
    ''' 012: they change nothing.
    ''' </summary>
    Public Sub ImportTCFormatted(ByVal oOwner As Object, ByVal oStatus As Object, ByVal stName As String, ByVal oCulture As CultureInfo, ByVal oConnectionBdd As Object, ByVal oDataSet As DataSet, ByVal eOrigin As ImportOriginType, ByVal oFormat As FormatImport, ByVal oLines As ArrayList, ByVal stTableCategory As String, ByVal stTableAccountBook As String, ByVal stFormatName As String, ByVal oAccount As AccountHolder, ByVal bSetCategoryAuto As Boolean, ByVal stSort As String, ByVal slDuplication As SortedList, ByVal slDate As SortedList, ByVal oTable As DataTable, ByRef iNbRecord As Integer, ByRef bUpdate As Boolean, ByRef bAutomatic As Boolean, ByRef dDatePrevious As Date, ByRef iIdFormatOperation As Integer, ByRef iOccurence As Integer, ByRef iOldStatementNumber As Integer, ByRef iNewStatementNumber As Integer)
        If oLines Is Nothing OrElse oTable Is Nothing Then Return
        Dim stSeparator As String = ImportFormatFieldSeparator(oFormat.oFieldSeparator)
        Dim iLine As Integer = 0
        For Each oLine As Object In oLines
            iLine += 1
            If oFormat.bStartRow AndAlso iLine = 1 Then Continue For
            Dim stLine As String = If(oLine, String.Empty).ToString
            If stLine.Trim = String.Empty Then Continue For
            Dim astFields As String() = stLine.Split(New String() {stSeparator}, StringSplitOptions.None)
            Dim oRow As DataRow = oTable.NewRow()
            For i As Integer = 0 To Math.Min(astFields.Length, oTable.Columns.Count) - 1
                Dim stField As String = astFields(i).Trim
                If Not String.IsNullOrEmpty(oFormat.stTextSeparator) Then stField = stField.Trim(oFormat.stTextSeparator.ToCharArray())
                Try
                    If stField <> String.Empty Then oRow(i) = Convert.ChangeType(stField, oTable.Columns(i).DataType, oCulture)
                Catch ex As Exception
                End Try
            Next
            If oTable.PrimaryKey.Length = 1 AndAlso IsDBNull(oRow(oTable.PrimaryKey(0))) Then oRow(oTable.PrimaryKey(0)) = iLine
            Try
                oTable.Rows.Add(oRow)
                iNbRecord += 1
            Catch ex As ConstraintException
            End Try
        Next
        bAutomatic = iNbRecord > 0
    End Sub

#End Region

End Module
