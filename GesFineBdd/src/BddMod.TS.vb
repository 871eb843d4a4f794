' The securities' transactions as the grids of the reports hold them (022, 024, 029, 031): the tag of a grid
' node, the kinds of transaction it names and the tables a report declares it reads. The transactions' own
' table is hidden in 026_MainSecurityTS; the owner of 026 joins the rest.
Partial Public Module BddMod

    ''' <summary>The kind (or state) of a security transaction, as the reports name it.</summary>
    Public Enum TSStatus
        TNeutre = 0
        Buy
        Sell
        Costs
        Dividend_Cash
        Merger
        Merger_Dividende_In_kind
        Redenomination
        Split
        Created
        Modified
        TSStatusIsNewClc
        ' 026_MainSecurityTS: the states of a security transaction.
        Sign
        Complete
        Open
        SalePending
        PendingValidation
        Sale
        Close
        NonComplete
        Canceled
        Delayed
        RecoveredActive
        SaleCancelStockActive
        Credit
        Debit
        AuthorizedDirectMovement
        AuthorizedIndirectMovement
        AccountShare
        AccountWaitingTransfers
        iStatusCancelled
        iStatusDone
        Init
        Delivery
        Withdrawal
        Settlement
        Redeem
        Dividend
        SubRedeem
        Receipt
        Interests
        Water
        PartOrDividend
        ' The states of an order that F_TSOM.ListRefresh's Refresh_spAO adds up.
        Operated
        OperatedFromUnconfirmedPositionAccount
        OperationRejected
        OperationRejectedFromUnconfirmedPositionAccount
        ValidatedAndNotTreated
        ValidatedAndNotTreatedFromUnconfirmedPositionAccount
        Deleted_ValidatedequalOperated
        OptionCall
        OptionPut
        Conversion
        None = TNeutre
        ' The names F_TSOM.EditDelete gives to the states the dialogs save.
        eTSStatusBuy = Buy
        eTSStatusSell = Sell
        eTSStatusCoupon = Delayed
        eTSStatusBuyDeliveryShare = Credit
        eTSStatusSellDeliveryShare = Debit
        eTSStatusDividend = RecoveredActive
        eTSStatusReduceCapital = SaleCancelStockActive
        eTSStatusOptionCall = OptionCall
        eTSStatusOptionPut = OptionPut
        eTSStatusConversion = Conversion
        eTSStatusPlacementInvest = iStatusDone
        eTSStatusDesinvest = iStatusCancelled
        eTSStatusTransferIn = AccountShare
        eTSStatusTransferOut = AccountWaitingTransfers
    End Enum

    ''' <summary>The names of the tables (and the access) a report declares in ReturnTablesBddAssociated.</summary>
    Public NotInheritable Class TSTable
        Public Const Number_State As String = "Number_State"
        Public Const products As String = "products"
        Public Const transaction As String = "transaction"
        Public Const Currency As String = "Currency"
        Public Const Read As String = "Read"
    End Class

    ''' <summary>The amounts of the transactions under a grid node.</summary>
    Public Structure TSTransaction
        Public dcBuyAmount As Decimal
        Public dcSellAmount As Decimal
    End Structure

    ''' <summary>The tag of a node of a report's tree grid: its account, security, kind and amounts.</summary>
    Public Structure TSTag
        Public oTSStatus As TSStatus
        Public strAccount As AccountHolder
        Public strSecurity As SecurityStock
        Public strTS As TSTransaction
        Public dcCoupon As Decimal
        Public dcSumDivisorToAnnualIndicator As Decimal
    End Structure

End Module
