' The names F_TSOAddCoupon uses and no file declares: its data-set tables and columns, the plug-ins it asks for,
' and its texts (RM_*: the text of the key of the same name in the program's texts, else the key itself).
Partial Class F_TSOAddCoupon

    ''' <summary>
    ''' Four of the six table names end in _Coupon, while TransactionSecurityOrigin and
    ''' TransactionSecurityComment do not.
    ''' </summary>
    Private Const cTBLSecurityStock As String = "SecurityStock_Coupon"
    Private Const cTBLAccount As String = "Account_Coupon"
    Private Const cTBLAccountDetail As String = "AccountAssociated_Coupon"
    Private Const cTBLTransactionSecurityKind As String = "TSKind_Coupon"
    Private Const cTBLTransactionSecurityOrigin As String = "TransactionSecurityOrigin"
    Private Const cTBLTransactionSecurityComment As String = "TransactionSecurityComment"
    Private Const cColumnId As String = "Id"
    Private Const cColumnIdSecurityStock As String = "IdSecurityStock"
    Private Const cColumnIdAccount As String = "IdAccount"
    Private Const cColumnNote As String = "Note"
    ''' <summary>
    ''' cIdPluginOBM and cIdPluginOBMClass both hold "OBM" but are separate constants, so changing
    ''' one leaves the other as it is.
    ''' </summary>
    Private Const cIdPluginInvestment As String = "PluginSecurity"
    Private Const cIdPluginBank As String = "AccountHolder"
    Private Const cIdPluginOBM As String = "OBM"
    Private Const cIdPluginOBMClass As String = "OBM"
    Private Const cLastData As String = "LastData"
    Private Const cSingleQuote As String = "'"
    Private Const cWordSeparator2 As String = " : "
    ''' <summary>
    ''' Unlike the constants above, this field and the RM_* fields are instance ReadOnly fields.
    ''' Each is looked up once, when an F_TSOAddCoupon is constructed, and keeps that text for the
    ''' life of the object, so a later change to oRM does not reach an existing form.
    ''' </summary>
    Private ReadOnly cProcedureInProgress As String = TextOrKey("cProcedureInProgress")

    ''' <summary>
    ''' Each field passes its own name as the key, so renaming a field without renaming its key
    ''' string makes the two differ.
    ''' </summary>
    Private ReadOnly RM_Err_ActionAddImpossible As String = TextOrKey("RM_Err_ActionAddImpossible")
    Private ReadOnly RM_Err_ActionImpossible_ChangeSecurity As String = TextOrKey("RM_Err_ActionImpossible_ChangeSecurity")
    Private ReadOnly RM_Err_ActionImpossible_KindValue As String = TextOrKey("RM_Err_ActionImpossible_KindValue")
    Private ReadOnly RM_Err_ActionImpossible_NbSec0 As String = TextOrKey("RM_Err_ActionImpossible_NbSec0")
    Private ReadOnly RM_Err_ActionImpossible_OutDatedDay As String = TextOrKey("RM_Err_ActionImpossible_OutDatedDay")
    Private ReadOnly RM_Err_ActionImpossible_TSKindbyIdSec As String = TextOrKey("RM_Err_ActionImpossible_TSKindbyIdSec")
    Private ReadOnly RM_Err_TSO_QuantityInferiorToQuantityCDiv As String = TextOrKey("RM_Err_TSO_QuantityInferiorToQuantityCDiv")
    Private ReadOnly RM_Word_Account_Associated_Short As String = TextOrKey("RM_Word_Account_Associated_Short")
    Private ReadOnly RM_Word_Account_Data_Short As String = TextOrKey("RM_Word_Account_Data_Short")
    Private ReadOnly RM_Word_AddExecute As String = TextOrKey("RM_Word_AddExecute")
    Private ReadOnly RM_Word_Add_TSO As String = TextOrKey("RM_Word_Add_TSO")
    Private ReadOnly RM_Word_Amount As String = TextOrKey("RM_Word_Amount")
    Private ReadOnly RM_Word_Cancel As String = TextOrKey("RM_Word_Cancel")
    Private ReadOnly RM_Word_Comment As String = TextOrKey("RM_Word_Comment")
    Private ReadOnly RM_Word_DateDetachment As String = TextOrKey("RM_Word_DateDetachment")
    Private ReadOnly RM_Word_DateReceipt As String = TextOrKey("RM_Word_DateReceipt")
    Private ReadOnly RM_Word_DelayedLive As String = TextOrKey("RM_Word_DelayedLive")
    Private ReadOnly RM_Word_Error As String = TextOrKey("RM_Word_Error")
    Private ReadOnly RM_Word_Exit As String = TextOrKey("RM_Word_Exit")
    Private ReadOnly RM_Word_InformationDataUnavailable As String = TextOrKey("RM_Word_InformationDataUnavailable")
    Private ReadOnly RM_Word_Modify_TSO As String = TextOrKey("RM_Word_Modify_TSO")
    Private ReadOnly RM_Word_NbSecurity As String = TextOrKey("RM_Word_NbSecurity")
    Private ReadOnly RM_Word_PricePerUnit As String = TextOrKey("RM_Word_PricePerUnit")
    Private ReadOnly RM_Word_Save As String = TextOrKey("RM_Word_Save")
    Private ReadOnly RM_Word_Security_Data_Short As String = TextOrKey("RM_Word_Security_Data_Short")
    Private ReadOnly RM_Word_TSOAdd As String = TextOrKey("RM_Word_TSOAdd")
    Private ReadOnly RM_Word_TSOKind_Data_Short As String = TextOrKey("RM_Word_TSOKind_Data_Short")

    ''' <summary>
    ''' Shared, so it depends only on oRM and its argument, not on instance state. If() falls back
    ''' to stKey only when GetString returns Nothing, so an empty text stays empty. For example, if
    ''' oRM has no text for "RM_Word_Exit", TextOrKey("RM_Word_Exit") returns "RM_Word_Exit".
    ''' </summary>
    Private Shared Function TextOrKey(ByVal stKey As String) As String
        Return If(oRM.GetString(stKey), stKey)
    End Function

End Class
