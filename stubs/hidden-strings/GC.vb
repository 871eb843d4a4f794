' Stand-in for the hidden-string class GC of 012_MainAccountBook (the column names and text keys of the transaction grid (F_ABM.ActionsMenu)).
' It decodes nothing: these members have no number, so each one returns its own name as the id's text.
' Parts add only the members they call.

Friend NotInheritable Class GC

    Friend Const cl_CheckChecked As String = "cl_CheckChecked"
    Friend Const s10_NoAccountDefined As String = "s10_NoAccountDefined"
    Friend Const s11_CantAddOrModTransactionOnCumulativeAccount As String = "s11_CantAddOrModTransactionOnCumulativeAccount"
    Friend Const s11_CantModifyCrossAccountTransaction As String = "s11_CantModifyCrossAccountTransaction"
    Friend Const s11_CantSplitTransactionCheckCheque As String = "s11_CantSplitTransactionCheckCheque"
    Friend Const s11_CantSplitTransactionCrossAccountsCheque As String = "s11_CantSplitTransactionCrossAccountsCheque"
    Friend Const s11_ConfirmToContinue As String = "s11_ConfirmToContinue"
    Friend Const s1_Amount As String = "s1_Amount"
    Friend Const s1_Archived As String = "s1_Archived"
    Friend Const s1_ChequeCrypted As String = "s1_ChequeCrypted"
    Friend Const s1_Compared As String = "s1_Compared"
    Friend Const s1_DateCompared As String = "s1_DateCompared"
    Friend Const s1_DateReal As String = "s1_DateReal"
    Friend Const s1_DateValue As String = "s1_DateValue"
    Friend Const s1_IdAccount As String = "s1_IdAccount"
    Friend Const s1_IdCB As String = "s1_IdCB"
    Friend Const s1_IdCH As String = "s1_IdCH"
    Friend Const s1_IdCategory As String = "s1_IdCategory"
    Friend Const s1_IdImport As String = "s1_IdImport"
    Friend Const s1_IdLinkCheckCashing As String = "s1_IdLinkCheckCashing"
    Friend Const s1_IdLinkCrossAccount As String = "s1_IdLinkCrossAccount"
    Friend Const s1_IdThirdParty As String = "s1_IdThirdParty"
    Friend Const s1_IdTransaction As String = "s1_IdTransaction"
    Friend Const s1_KindLink As String = "s1_KindLink"
    Friend Const s1_KindTransaction As String = "s1_KindTransaction"
    Friend Const s1_LinkCrypted As String = "s1_LinkCrypted"
    Friend Const s1_NoteCrypted As String = "s1_NoteCrypted"
    Friend Const s1_Transaction As String = "s1_Transaction"
    Friend Const s1_Validated As String = "s1_Validated"
    Friend Const s2_Information As String = "s2_Information"
    Friend Const s6_Error As String = "s6_Error"
    Friend Const s6_Unknown As String = "s6_Unknown"

End Class
