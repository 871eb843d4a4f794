' Stand-in for the hidden text constants SharedConstants.* of 019_MainLoan's PluginClass (settings section and keys,
' plug-in names, ranking, table list, path and class of an add-on), whose values are not part of the sources.
' It decodes nothing: each constant holds its own name, as the other stand-ins return their id.
Friend Module SharedConstants

    Friend Const P_SecurityPI As String = "P_SecurityPI"
    Friend Const P_Loan As String = "P_Loan"
    Friend Const P_Guarantor As String = "P_Guarantor"
    Friend Const Ranking_Prestation As String = "Ranking_Prestation"
    Friend Const stKey_SelectedColumn As String = "stKey_SelectedColumn"
    Friend Const stKey_SelectedIndexOfDirectly As String = "stKey_SelectedIndexOfDirectly"
    Friend Const stKey_LanguageHelp As String = "stKey_LanguageHelp"
    Friend Const stPathPlugin_Security As String = "stPathPlugin_Security"
    Friend Const stFuncNameOfPlugin As String = "stFuncNameOfPlugin"
    Friend Const stTB_Loan_Client As String = "stTB_Loan_Client"

End Module
