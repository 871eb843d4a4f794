' Stand-in for the hidden-string class AccountBookDB of 012_MainAccountBook (the names of the tables, views, columns and settings keys of the account book's database reads (F_ABM.LoadTransactions)).
' It decodes nothing: these members have no number, so each one returns its own name as the id's text.
' Parts add only the members they call.

Friend NotInheritable Class AccountBookDB

    Friend Const C_DB_F_BUDGET_B_ONLY_MEMO As String = "C_DB_F_BUDGET_B_ONLY_MEMO"
    Friend Const C_DB_F_BUDGET_D_DATE_PAYMENT As String = "C_DB_F_BUDGET_D_DATE_PAYMENT"
    Friend Const C_DB_F_BUDGET_D_DATE_VALUE As String = "C_DB_F_BUDGET_D_DATE_VALUE"
    Friend Const C_DB_F_BUDGET_F_AMOUNT As String = "C_DB_F_BUDGET_F_AMOUNT"
    Friend Const C_DB_F_BUDGET_F_BALANCE_REAL As String = "C_DB_F_BUDGET_F_BALANCE_REAL"
    Friend Const C_DB_F_BUDGET_N_ID_BUDGET As String = "C_DB_F_BUDGET_N_ID_BUDGET"
    Friend Const C_DB_F_BUDGET_N_ID_DEBT As String = "C_DB_F_BUDGET_N_ID_DEBT"
    Friend Const C_DB_F_BUDGET_N_ID_PAYMENT_DATE As String = "C_DB_F_BUDGET_N_ID_PAYMENT_DATE"
    Friend Const C_DB_F_BUDGET_N_ID_PAYMENT_METHOD As String = "C_DB_F_BUDGET_N_ID_PAYMENT_METHOD"
    Friend Const C_DB_F_BUDGET_N_IS_CURRENCY As String = "C_DB_F_BUDGET_N_IS_CURRENCY"
    Friend Const C_DB_F_BUDGET_N_RECONCILED As String = "C_DB_F_BUDGET_N_RECONCILED"
    Friend Const C_DB_F_CURRENCY_N_ID_CURRENCY As String = "C_DB_F_CURRENCY_N_ID_CURRENCY"
    Friend Const C_DB_F_DEBT_N_ID_ACCOUNT As String = "C_DB_F_DEBT_N_ID_ACCOUNT"
    Friend Const C_DB_F_DEBT_N_ID_DEBT As String = "C_DB_F_DEBT_N_ID_DEBT"
    Friend Const C_DB_F_DEBT_T_L_NAME As String = "C_DB_F_DEBT_T_L_NAME"
    Friend Const C_DB_F_FIELD_ORDERBY_NAME As String = "C_DB_F_FIELD_ORDERBY_NAME"
    Friend Const C_DB_F_PAYMENT_METHOD_N_ID_PAYMENT_METHOD As String = "C_DB_F_PAYMENT_METHOD_N_ID_PAYMENT_METHOD"
    Friend Const C_DB_F_VIEW_DEBT_BUDGET_T_L_NAME As String = "C_DB_F_VIEW_DEBT_BUDGET_T_L_NAME"
    Friend Const C_DB_F_VIEW_DEBT_BUDGET_T_L_NAME_BUDGET As String = "C_DB_F_VIEW_DEBT_BUDGET_T_L_NAME_BUDGET"
    Friend Const C_DB_N_OPTION As String = "C_DB_N_OPTION"
    Friend Const C_DB_N_OPTION_T_HISTORY As String = "C_DB_N_OPTION_T_HISTORY"
    Friend Const C_DB_T_BUDGET As String = "C_DB_T_BUDGET"
    Friend Const C_DB_T_CURRENCY As String = "C_DB_T_CURRENCY"
    Friend Const C_DB_T_DEBT As String = "C_DB_T_DEBT"
    Friend Const C_DB_T_PAYMENT_METHOD As String = "C_DB_T_PAYMENT_METHOD"
    Friend Const C_DB_T_VIEW_BUDGET As String = "C_DB_T_VIEW_BUDGET"
    Friend Const C_DB_T_VIEW_BUDGET_DEBT As String = "C_DB_T_VIEW_BUDGET_DEBT"
    Friend Const C_DB_T_VIEW_DBASE_BUDGET_FUTUR As String = "C_DB_T_VIEW_DBASE_BUDGET_FUTUR"
    Friend Const C_DB_T_VIEW_DBASE_BUDGET_REAL As String = "C_DB_T_VIEW_DBASE_BUDGET_REAL"

End Class
