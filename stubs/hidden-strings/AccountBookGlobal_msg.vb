' Stand-in for the hidden-string class AccountBookGlobal_msg of 012_MainAccountBook (the title of the account book's error box (F_ABM.LoadTransactions)).
' It decodes nothing: these members have no number, so each one returns its own name as the id's text.
' Parts add only the members they call.

Friend NotInheritable Class AccountBookGlobal_msg

    Friend Const C_DB_E_Erreur As String = "C_DB_E_Erreur"

End Class
