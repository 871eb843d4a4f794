' Stand-in for the hidden-string class AccountBookLabel of 012_MainAccountBook (the names of tables and columns the transaction form reads (F_TC)).
' It decodes nothing: these members have no number, so each one returns its own name as the id's text.
' Parts add only the members they call.

Friend NotInheritable Class AccountBookLabel

    Friend Const ColumnIdCategory As String = "ColumnIdCategory"
    Friend Const TableExpense As String = "TableExpense"
    Friend Const TableTransaction As String = "TableTransaction"

End Class
