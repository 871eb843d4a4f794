' Stand-in for the hidden-string class AccountBookString of 012_MainAccountBook (the text keys of the account book's questions (F_TC)).
' It decodes nothing: these members have no number, so each one returns its own name as the id's text.
' Parts add only the members they call.

Friend NotInheritable Class AccountBookString

    Friend Const MainTitle As String = "MainTitle"
    Friend Const MarkDeleteQuestion1 As String = "MarkDeleteQuestion1"
    Friend Const MarkDeleteQuestion2 As String = "MarkDeleteQuestion2"
    Friend Const MarkDeleteQuestion3 As String = "MarkDeleteQuestion3"
    Friend Const ModifyCategoryFromTransactionQuestion1 As String = "ModifyCategoryFromTransactionQuestion1"
    Friend Const ModifyCategoryFromTransactionQuestion2 As String = "ModifyCategoryFromTransactionQuestion2"
    Friend Const ModifyCategoryFromTransactionQuestion3 As String = "ModifyCategoryFromTransactionQuestion3"
    Friend Const ModifySubCategoryFromTransactionQuestion1 As String = "ModifySubCategoryFromTransactionQuestion1"

End Class
