' The names F_TSOTransfers uses and no file declares: the table of the security transactions and its columns, the
' data-set tables of its combos and notes, the SQL words it joins, and its message title and button space.
Partial Class F_TSOTransfers

    Private Const TB_TSO As String = "TransactionSecurityOrigin"
    Private Const TB_TSO_id As String = "Id"
    Private Const TB_TSO_fk_IdSecurity As String = "IdSecurityStock"
    Private Const TB_TSO_fk_IdAccount As String = "IdAccount"
    Private Const TB_TSO_Status As String = "Status"
    Private Const TB_TSO_TSPayment As String = "TSPayment"
    Private Const TB_TSO_Date As String = "DateDetachment"
    Private Const TB_TSO_fk_IdLinkType As String = "IdLinkType"
    Private Const TB_TSO_fk_IdLinkTransaction As String = "IdLinkTransaction"
    Private Const TB_TSO_TSKind As String = "Kind"
    Private Const TB_TSO_Note As String = "Note"
    Private Const TB_TSO_AutoNote As String = "IsLocked"
    Private Const TB_TSONote As String = "TransactionSecurityComment"
    Private Const TB_TSONote_fk_IdAccount As String = "IdAccount"
    Private Const TB_TSONote_Note As String = "Note"
    Private Const TB_AccountOut As String = "AccountOut_Transfers"
    Private Const TB_AccountIn As String = "AccountIn_Transfers"
    Private Const TB_Security As String = "Security_Transfers"
    Private Const TB_Kind As String = "Kind_Transfers"
    Private Const TB_PS As String = " "
    Private Const TB_MsgTitleErrorWrite As String = "Transfers"
    Private Const FieldSQL_Equal As String = " = "
    Private Const FieldSQL_Char As String = "'"
    Private Const NullSQL As String = "NULL"
    Private Const AllField As String = "*"

End Class
