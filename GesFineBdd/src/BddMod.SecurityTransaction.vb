Imports System.Data.SQLite
Imports System.Globalization

' 026_MainSecurityTS: the security transactions (table TransactionSecurityOrigin) and the cash movement a buy or a
' sell books on the associated account. Written from their callers in F_TSOBuySell and F_TSOM.
Partial Public Module BddMod

    ''' <summary>The kind of a security transaction. Stock and Bond are the names F_TSOBuySell.AddModify gives to Cash and CashSpent, iKindNone the name F_TSOConversion gives to None.</summary>
    Public Enum TSKind
        None = 0
        Cash
        [Option]
        CashSpent
        Investment
        Redeem
        Bonus
        ''' <summary>Shares created by a conversion (F_TSOConversion).</summary>
        iKindShareCreation
        Dividend
        Buy
        Sell
        Stock = Cash
        Bond = CashSpent
        iKindNone = None
        ''' <summary>The names F_SGraph.PriceGraph (022) gives to a kind counted in securities and to a cost entry.</summary>
        TSNumber = Stock
        TSCosts
    End Enum

    ''' <summary>The link of a security transaction: AT (F_TSOAddCoupon) and Transaction (F_TSOOption) name the associated cash movement.</summary>
    Public Enum TSOLinkType
        None = 0
        Associated
        AT = Associated
        Transaction = Associated
        ''' <summary>The other half of a transfer between two accounts (F_TSOTransfers).</summary>
        AccountLink
        ''' <summary>The names F_TSOM.EditDelete gives to the links: the cash movement, the other half of a placement or of a disinvestment.</summary>
        eTSOLinkTC = Associated
        eTSOLinkPlacement
        eTSOLinkDesinvest
    End Enum

    Public Enum TSOptionKind
        None = 0
        Buy = 1
        Sell = 2
    End Enum

    ''' <summary>The G numbers (SubCategory.iGesFine2) of the sub-categories of the cash movements of securities.</summary>
    Public Enum CategoryEnum
        Buy = 1
        Sell = 2
        Investment = 3
    End Enum

    ''' <summary>The state of a line of a file of security transactions to import (F_TSOImport).</summary>
    Public Enum TSIStatus
        Ok = 0
        Alert
        Ko
        Ignored
    End Enum

    Public Enum TSSide
        Buy = 1
        Sell = 2
    End Enum

    Public Enum enumSecurityTsCategory
        Investment = 1
        Opcvm
        Monetary
    End Enum

    ''' <summary>The columns an export of security transactions may hold (F_TSOM.ExportText).</summary>
    Public Enum enumSecurityTsCdcItem
        Blank = 0
        Label
        Code
        Category
        Status
        Side
        TransactionDate
        NominalPH
        PriceUnitPH
        NetInterest
        InterestRate
        AccruedInterest
        DateSignature
        InterestDate
        MaturityDate
        ShareHolder
        ContinuousNumbering
        Porfolio
    End Enum

    Partial Public Structure TransactionSecurityOrigin
        Public oKind As TSKind
        Public oTSPayment As TSPayment
        Public oKindLink As TSOLinkType
        Public dcAmount As Decimal
        Public dcAccruedInterest As Decimal
        Public dDateAvailable As Date
        Public dDateExpiry As Date
        Public bSellOption As Boolean
        Public iIdLinkOption As Integer
    End Structure

    ''' <summary>The security iIdSecurity: its node in the securities' tree oTreeView, else its code in tblSecurity.</summary>
    Public Function Get_SecurityData(ByVal oTreeView As TreeView, ByVal iIdSecurity As Integer) As SecurityStock
        Return Get_SecurityStructureFromSecurityId(oTreeView, iIdSecurity.ToString(CultureInfo.InvariantCulture))(0)
    End Function

    ''' <summary>Loads into the table TC of oDataSetMain the transactions of the account book whose ids are listed in stIds.</summary>
    Public Sub Load_DataTableForTC(ByVal stIds As String)
        Dim stList As String = String.Join(",", If(stIds, String.Empty).Split(","c).Where(Function(st) IsIntegerEx(st.Trim)).Select(Function(st) st.Trim))
        LoadTableBddInTableDts("TC", "SELECT * FROM [transaction] WHERE idLine IN (" & If(stList = String.Empty, "NULL", stList) & ")", oConnection, oDataSetMain, Nothing)
    End Sub

    ''' <summary>The security of the security transaction iIdTSO (an empty one, id 0, when there is none).</summary>
    Public Function Get_SecurityFromIdTSO(ByVal iIdTSO As Integer, ByVal bOption As Boolean) As SecurityStock
        Dim oTSO As TransactionSecurityOrigin = Get_TSOData(iIdTSO)
        If oTSO.iIdSecurity <= 0 Then Return New SecurityStock
        Return Get_SecurityData(Nothing, oTSO.iIdSecurity)
    End Function

    ''' <summary>All the securities (tblSecurity), for a choice; the same list as Get_SecurityInPortfolioCombo.</summary>
    Public Sub Get_SecurityAllCombo(ByVal oComboBox As ComboBox, ByVal stTable As String, ByVal bWithNone As Boolean, ByVal iIdSelected As Integer, ByRef bInProgress As Boolean)
        Get_SecurityInPortfolioCombo(oComboBox, stTable, bWithNone, 0, iIdSelected, bInProgress)
    End Sub

    ' A combo of the values aoValues with the texts of their names (oRM, key "<stPrefix>_<name>", else the name).
    Private Sub Get_EnumCombo026(ByVal oComboBox As ComboBox, ByVal stTable As String, ByVal stPrefix As String, ByVal aoValues As Object(), ByVal oSelected As Object, ByRef bInProgress As Boolean)
        Dim oTable As New DataTable(stTable)
        oTable.Columns.Add("Name", GetType(String))
        oTable.Columns.Add("Index", aoValues(0).GetType)
        For Each oValue As Object In aoValues
            oTable.Rows.Add(If(oRM.GetString(stPrefix & "_" & oValue.ToString), oValue.ToString), oValue)
        Next
        Set_ComboFromTable(oComboBox, oTable, "Name", "Index", oSelected, bInProgress)
    End Sub

    Public Sub Get_TSKindCombo(ByVal oComboBox As ComboBox, ByVal stTable As String, ByVal oSelected As TSKind, ByVal bOnlySelected As Boolean, ByRef bInProgress As Boolean)
        Dim aoValues As Object() = If(bOnlySelected, New Object() {oSelected}, New Object() {TSKind.Cash, TSKind.Option, TSKind.CashSpent})
        Get_EnumCombo026(oComboBox, stTable, "TSKind", aoValues, If(oSelected = TSKind.None, TSKind.Cash, oSelected), bInProgress)
    End Sub

    Public Sub Get_TSPaymentOptionCombo(ByVal oComboBox As ComboBox, ByVal stTable As String, ByVal oSelected As TSPayment, ByRef bInProgress As Boolean)
        Get_EnumCombo026(oComboBox, stTable, "TSPayment", New Object() {TSPayment.Cash, TSPayment.MarginCall}, oSelected, bInProgress)
    End Sub

    Public Sub Get_TSOptionKindCombo(ByVal oComboBox As ComboBox, ByVal stTable As String, ByVal oSelected As TSOptionKind, ByRef bInProgress As Boolean)
        Get_EnumCombo026(oComboBox, stTable, "TSOptionKind", New Object() {CInt(TSOptionKind.Buy), CInt(TSOptionKind.Sell)}, CInt(oSelected), bInProgress)
    End Sub

    ''' <summary>The decimals of the quotient dcAmount / dcNb: those of the account, plus those the quantity needs.</summary>
    Public Function NbDecimalDigitQuotient(ByVal dcAmount As Decimal, ByVal dcNb As Decimal, ByVal iNbDecimalMax As Integer) As Integer
        Return iNbDecimalMax + If(dcNb = Decimal.Truncate(dcNb), 0, BitConverter.GetBytes(Decimal.GetBits(dcNb)(3))(2))
    End Function

    Public Sub Get_TSSellOptionCombo(ByVal oComboBox As ComboBox, ByVal stTable As String, ByVal bSelected As Boolean, ByRef bInProgress As Boolean)
        Get_EnumCombo026(oComboBox, stTable, "TSSellOption", New Object() {False, True}, bSelected, bInProgress)
    End Sub

    ''' <summary>The kind of the transactions already recorded for the security (None when it has none).</summary>
    Public Function Get_TSOKindDefault(ByVal iIdSecurity As Integer) As TSKind
        Dim oParameters As New ParametersSQL
        oParameters.Add("@id", iIdSecurity, DbType.Int32)
        Dim oKind As Object = Nothing
        ExecuteSQLScalar("SELECT Kind FROM TransactionSecurityOrigin WHERE IdSecurityStock = @id ORDER BY Id LIMIT 1", oConnection, oKind, False, oParameters)
        If oKind Is Nothing OrElse IsDBNull(oKind) Then Return TSKind.None
        Return CType(Convert.ToInt32(oKind, CultureInfo.InvariantCulture), TSKind)
    End Function

    ''' <summary>The nominal recorded for the option iIdSecurity (0 when none), and in iNb the number of its transactions.</summary>
    Public Function Get_TSONominalDefault(ByVal iIdSecurity As Integer, ByRef iNb As Integer) As Decimal
        Dim oParameters As New ParametersSQL
        oParameters.Add("@id", iIdSecurity, DbType.Int32)
        LoadTableBddInTableDts("TSO_Nominal", "SELECT COUNT(*) AS Nb, MAX(OptionValue) AS Nominal FROM TransactionSecurityOrigin WHERE IdSecurityStock = @id", oConnection, oDataSetMain, oParameters)
        Dim oRow As DataRow = oDataSetMain.Tables("TSO_Nominal").Rows(0)
        iNb = CInt(oRow("Nb"))
        Return If(IsDBNull(oRow("Nominal")), 0D, CDec(oRow("Nominal")))
    End Function

    ''' <summary>
    ''' The totals of the transactions of the security in the account up to dDate: the quantity held (bought less sold)
    ''' in dcNbTotal and, as F_TSOBuySell reads it, in dcNbAvailable; the cash amounts in dcAmountTotal, the last price
    ''' in dcPriceTotal, and the quantity held by date in oValues.
    ''' </summary>
    Public Sub Get_TSOCalculValueTotal(ByVal iIdSecurity As Integer, ByVal iIdAccount As Integer, ByVal dDate As Date, ByVal bUntilDate As Boolean, ByVal bOption As Boolean, ByRef dcNbTotal As Decimal, ByRef dcNbAvailable As Decimal, ByRef dcAmountTotal As Decimal, ByRef dcPriceTotal As Decimal, ByRef oValues As Dictionary(Of Date, Decimal))
        Dim oParameters As New ParametersSQL
        oParameters.Add("@security", iIdSecurity, DbType.Int32)
        oParameters.Add("@account", iIdAccount, DbType.Int32)
        oParameters.Add("@date", FormatDate_TimeToBdd(If(bUntilDate, dDate, Date.MaxValue.Date)), DbType.String)
        LoadTableBddInTableDts("TSO_Total", "SELECT * FROM TransactionSecurityOrigin WHERE IdSecurityStock = @security AND IdAccount = @account AND DateDetachment <= @date ORDER BY DateDetachment, Id", oConnection, oDataSetMain, oParameters)
        dcNbTotal = 0D : dcAmountTotal = 0D : dcPriceTotal = 0D
        oValues = New Dictionary(Of Date, Decimal)
        For Each oRow As DataRow In oDataSetMain.Tables("TSO_Total").Rows
            Dim dcNb As Decimal = If(IsDBNull(oRow("NbSecurity")), 0D, CDec(oRow("NbSecurity")))
            dcNbTotal += If(CInt(oRow("Status")) = TSStatus.Sell, -dcNb, dcNb)
            dcAmountTotal += If(IsDBNull(oRow("Amount")), 0D, CDec(oRow("Amount")))
            If Not IsDBNull(oRow("Value")) Then dcPriceTotal = CDec(oRow("Value"))
            oValues(FormatDate_BddToDate(oRow("DateDetachment").ToString).Date) = dcNbTotal
        Next
        dcNbAvailable = dcNbTotal
    End Sub

    ''' <summary>
    ''' Whether the cash movement of a buy or a sell can be booked on oAccount at dDate; eUpdateType receives what to do
    ''' with it (None when the transaction has no cash account).
    ''' </summary>
    Public Function CtrlDate_SecurityTransactionCurrentAssociated(ByVal eFormType As FormType, ByRef eUpdateType As UpdateType, ByVal oTSO As TransactionSecurityOrigin, ByVal oAccount As AccountHolder, ByVal dDate As Date, ByVal dcAmount As Decimal) As Boolean
        If oAccount.iIdAccount <= 0 Then
            eUpdateType = UpdateType.None
        ElseIf eFormType = FormType.FTModify AndAlso oTSO.iIdLinkTransaction > 0 Then
            eUpdateType = UpdateType.Update
        Else
            eUpdateType = UpdateType.Add
        End If
        Return True
    End Function

    ''' <summary>Records the price of the transaction as the security's price of that day (SecurityPrice).</summary>
    Public Sub Add_PriceAndCurrencyToTS(ByVal oSecurity As SecurityStock, ByVal oStatus As TSStatus, ByVal oKind As TSKind, ByVal dDate As Date, ByVal dcPrice As Decimal, ByVal bPrice As Boolean, ByVal bCurrency As Boolean)
        If Not bPrice OrElse oSecurity.iIdSecurity <= 0 OrElse dcPrice <= 0 Then Exit Sub
        Dim oParameters As New ParametersSQL
        oParameters.Add("@id", oSecurity.iIdSecurity, DbType.Int32)
        oParameters.Add("@date", FormatDate_DateToBdd(dDate), DbType.String)
        oParameters.Add("@value", dcPrice, DbType.Decimal)
        ExecuteSQLNonQuery("INSERT OR REPLACE INTO SecurityPrice (IdSecurity, Date, Value) VALUES (@id, @date, @value)", oConnection, False, False, False, oParameters)
    End Sub

    ''' <summary>The INSERT of the transaction oTSO into TransactionSecurityOrigin (the caller runs it).</summary>
    Public Function Add_SecurityTransactionOrigin(ByVal oTSO As TransactionSecurityOrigin, ByVal bLocked As Boolean) As String
        Dim oCulture As CultureInfo = CultureInfo.InvariantCulture
        Dim stDate As Func(Of Date, String) = Function(d) If(d = Nothing, "NULL", "'" & FormatDate_DateToBdd(d) & "'")
        Return "INSERT INTO TransactionSecurityOrigin (IdSecurityStock, IdAccount, Status, TSPayment, Kind, DateDetachment, DateReceipt, NbSecurity, Value, Amount, OptionValue, AccruedInterest, DateAvailable, DateExpiry, SellOption, IdLinkType, IdLinkTransaction, Note, IsLocked) VALUES (" &
            oTSO.iIdSecurity.ToString(oCulture) & ", " & oTSO.iIdAccount.ToString(oCulture) & ", " & CInt(oTSO.oStatus).ToString(oCulture) & ", " &
            CInt(oTSO.oTSPayment).ToString(oCulture) & ", " & CInt(oTSO.oKind).ToString(oCulture) & ", '" & FormatDate_TimeToBdd(oTSO.dDate) & "', " & stDate(oTSO.dDateReceipt) & ", " &
            oTSO.dcNb.ToString(oCulture) & ", " & oTSO.dcValue.ToString(oCulture) & ", " & oTSO.dcAmount.ToString(oCulture) & ", " & oTSO.dcOption.ToString(oCulture) & ", " &
            oTSO.dcAccruedInterest.ToString(oCulture) & ", " & stDate(oTSO.dDateAvailable) & ", " & stDate(oTSO.dDateExpiry) & ", " & Get_BoolToSQL(oTSO.bSellOption) & ", " &
            CInt(oTSO.oKindLink).ToString(oCulture) & ", " & oTSO.iIdLinkTransaction.ToString(oCulture) & ", '" & SQLQuoteSecure(If(oTSO.stNoteDecrypted, String.Empty)) & "', " & Get_BoolToSQL(bLocked) & ")"
    End Function

    ''' <summary>
    ''' Books (or updates) the cash movement of the buy or sell oTSO on oAccount in the account book ([transaction]):
    ''' amount dcAmount at dDateValue, linked to the security transaction.
    ''' </summary>
    Public Sub AddModify_SecurityTransactionCurrentAssociated(ByVal eUpdateType As UpdateType, ByRef oTSO As TransactionSecurityOrigin, ByVal oAccount As AccountHolder, ByVal oSecurity As SecurityStock, ByVal eTCType As TCType, ByVal dDate As Date, ByVal dDateValue As Date, ByVal dcAmount As Decimal, ByVal iIdSubCategory As Integer, ByVal eLinkType As TCLinkType, ByVal stMessage As String)
        Dim oParameters As New ParametersSQL
        oParameters.Add("@account", oAccount.iIdAccount, DbType.Int32)
        oParameters.Add("@kind", CInt(eTCType), DbType.Int32)
        oParameters.Add("@date", FormatDate_DateToBdd(dDate), DbType.String)
        oParameters.Add("@datevalue", FormatDate_DateToBdd(dDateValue), DbType.String)
        oParameters.Add("@amount", dcAmount, DbType.Decimal)
        oParameters.Add("@category", iIdSubCategory, DbType.Int32)
        oParameters.Add("@link", oTSO.iIdTSO, DbType.Int32)
        oParameters.Add("@note", If(stMessage, String.Empty), DbType.String)
        If eUpdateType = UpdateType.Update AndAlso oTSO.iIdLinkTransaction > 0 Then
            oParameters.Add("@id", oTSO.iIdLinkTransaction, DbType.Int32)
            ExecuteSQLNonQuery("UPDATE [transaction] SET idAccount = @account, Kind = @kind, dDateReal = @date, dDateValue = @datevalue, dcAmount = @amount, iIdCategory = @category, iIdLinkTransaction = @link, stNoteCrypted = @note WHERE idLine = @id", oConnection, True, False, False, oParameters)
        Else
            ExecuteSQLNonQuery("INSERT INTO [transaction] (idAccount, Kind, dDateReal, dDateValue, dcAmount, iIdCategory, iIdLinkTransaction, stNoteCrypted) VALUES (@account, @kind, @date, @datevalue, @amount, @category, @link, @note)", oConnection, True, False, False, oParameters)
            oTSO.iIdLinkTransaction = Get_IdMaxTableNoInDataset("idLine", New Integer() {oAccount.iIdAccount}, New String() {"idAccount"}, "[transaction]", oConnection, oDataSetMain)
            oParameters = New ParametersSQL
            oParameters.Add("@link", oTSO.iIdLinkTransaction, DbType.Int32)
            oParameters.Add("@id", oTSO.iIdTSO, DbType.Int32)
            ExecuteSQLNonQuery("UPDATE TransactionSecurityOrigin SET IdLinkType = 1, IdLinkTransaction = @link WHERE Id = @id", oConnection, True, False, False, oParameters)
        End If
    End Sub

    ''' <summary>How a computed quantity of shares is rounded (F_TSOAddDelShareAll).</summary>
    Public Enum RoundingType
        NormalND = 0
        Up
        Down
    End Enum

    ''' <summary>dcValue rounded to iDecimals decimals: to the nearest (NormalND), up or down.</summary>
    Public Function Get_Round(ByVal dcValue As Decimal, ByVal iDecimals As Integer, ByVal eRounding As RoundingType) As Decimal
        Dim dcFactor As Decimal = CDec(Math.Pow(10, iDecimals))
        Select Case eRounding
            Case RoundingType.Up : Return Decimal.Ceiling(dcValue * dcFactor) / dcFactor
            Case RoundingType.Down : Return Decimal.Floor(dcValue * dcFactor) / dcFactor
            Case Else : Return Math.Round(dcValue, iDecimals, MidpointRounding.AwayFromZero)
        End Select
    End Function

    Public Sub Get_RoundingTypeCombo(ByVal oComboBox As ComboBox, ByVal stTable As String, ByVal oSelected As RoundingType, ByRef bInProgress As Boolean)
        Get_EnumCombo026(oComboBox, stTable, "RoundingType", New Object() {RoundingType.NormalND, RoundingType.Up, RoundingType.Down}, oSelected, bInProgress)
    End Sub

    ''' <summary>The direction of a movement of shares: in (True: credit, direct) or out (False).</summary>
    Public Sub Get_DirectionTypeCombo(ByVal oComboBox As ComboBox, ByVal stTable As String, ByVal bSelected As Boolean, ByRef bInProgress As Boolean)
        Get_EnumCombo026(oComboBox, stTable, "Direction", New Object() {True, False}, bSelected, bInProgress)
    End Sub

    ''' <summary>The security transaction of a row of TransactionSecurityOrigin: Get_TSOData, with the columns it does not read.</summary>
    Public Function Get_TSOStructureFromDataRow(ByVal oRow As DataRow) As TransactionSecurityOrigin
        Dim oTSO As TransactionSecurityOrigin = Get_TSOData(CInt(oRow("Id")))
        Dim dcOf As Func(Of String, Decimal) = Function(st) If(IsDBNull(oRow(st)), 0D, CDec(oRow(st)))
        Dim dOf As Func(Of String, Date) = Function(st) If(IsDBNull(oRow(st)), Nothing, FormatDate_BddToDate(oRow(st).ToString))
        oTSO.oKind = CType(CInt(oRow("Kind")), TSKind)
        oTSO.oTSPayment = CType(CInt(oRow("TSPayment")), TSPayment)
        oTSO.oKindLink = CType(CInt(oRow("IdLinkType")), TSOLinkType)
        oTSO.iIdLinkTransaction = CInt(oRow("IdLinkTransaction"))
        oTSO.dcValue = dcOf("Value") : oTSO.dcAmount = dcOf("Amount") : oTSO.dcOption = dcOf("OptionValue") : oTSO.dcAccruedInterest = dcOf("AccruedInterest")
        oTSO.dDateAvailable = dOf("DateAvailable") : oTSO.dDateExpiry = dOf("DateExpiry")
        oTSO.bSellOption = CBool(oRow("SellOption"))
        Return oTSO
    End Function

    ''' <summary>The security of the securities' tree oTreeView whose ISIN is stISIN, else whose name is stName (id 0 when none).</summary>
    Public Function Get_SecurityFromISINOrName(ByVal oTreeView As TreeView, ByVal stISIN As String, ByVal stName As String) As SecurityStock
        Dim aoAll() As SecurityStock = If(oTreeView Is Nothing, New SecurityStock() {}, Get_SecurityStructureFromSecurityId(oTreeView, String.Join(",", Get_SecurityIds026(oTreeView.Nodes))))
        For Each oSecurity As SecurityStock In aoAll
            If Not String.IsNullOrEmpty(stISIN) AndAlso oSecurity.stISIN = stISIN Then Return oSecurity
        Next
        For Each oSecurity As SecurityStock In aoAll
            If Not String.IsNullOrEmpty(stName) AndAlso oSecurity.stName = stName Then Return oSecurity
        Next
        Return New SecurityStock
    End Function

    Private Function Get_SecurityIds026(ByVal oNodes As TreeNodeCollection) As IEnumerable(Of String)
        Dim oIds As New List(Of String)
        For Each oNode As TreeNode In oNodes
            If TypeOf oNode.Tag Is SecurityStock Then oIds.Add(CType(oNode.Tag, SecurityStock).iIdSecurity.ToString(CultureInfo.InvariantCulture))
            oIds.AddRange(Get_SecurityIds026(oNode.Nodes))
        Next
        Return oIds
    End Function

    ''' <summary>The securities of the tree oTreeView (ids stIds, separated by commas) that have transactions in the account iIdAccount.</summary>
    Public Function Ctrl_IfExistTSToCurrentHolder(ByVal oTreeView As TreeView, ByVal stIds As String, ByVal iIdAccount As Integer) As SecurityStock()
        Dim oParameters As New ParametersSQL
        oParameters.Add("@account", iIdAccount, DbType.Int32)
        LoadTableBddInTableDts("TSO_Holder", "SELECT DISTINCT IdSecurityStock FROM TransactionSecurityOrigin WHERE IdAccount = @account", oConnection, oDataSetMain, oParameters)
        Dim oHeld As New HashSet(Of String)(oDataSetMain.Tables("TSO_Holder").Rows.Cast(Of DataRow).Select(Function(oRow) oRow(0).ToString))
        Return Get_SecurityStructureFromSecurityId(oTreeView, String.Join(",", If(stIds, String.Empty).Split(","c).Where(Function(st) oHeld.Contains(st.Trim.Trim("'"c)))))
    End Function

    ''' <summary>A line of a file of security transactions to import, as read (F_TSOImport, ImportTSOFormatted).</summary>
    Public Structure TransactionSecurityOriginImportText
        Public stIdImport As String
        Public stSecurity As String
        Public stISIN As String
        Public stType As String
        Public stStatus As String
        Public stPayment As String
        Public stNote As String
        Public dDate As Date
        Public dDateReceipt As Date
        Public dDateAvailable As Date
        Public dDateExpiry As Date
        Public dcQuantity As Decimal
        Public dcQuotation As Decimal
        Public dcAmount As Decimal
        Public dcNominal As Decimal
        Public dcAccruedInterests As Decimal
        Public bSellOption As Boolean
    End Structure

End Module
