' Stand-in for the hidden-string class SC of 012_MainAccountBook (the names of the dialogs plug-in and of the account book's plug-in key (F_ABM.ActionsMenu)).
' It decodes nothing: these members have no number, so each one returns its own name as the id's text.
' Parts add only the members they call.

Friend NotInheritable Class SC

    Friend Const lMasterDialogues As String = "lMasterDialogues"
    Friend Const setsuAccountBookPluginID As String = "setsuAccountBookPluginID"

    Friend NotInheritable Class setsuMasterDialoguesDlgIds
        Friend Const GetMultiAccountStatus As String = "GetMultiAccountStatus"
        Friend Const GetNumberOfAccounts As String = "GetNumberOfAccounts"
        Friend Const MultiAccountStatusArgument As String = "MultiAccountStatusArgument"
    End Class

    Friend NotInheritable Class setsuMasterDialoguesFct
        Friend Const DALRELIAIdentification As String = "DALRELIAIdentification"
        Friend Const GetNumberOfAccounts As String = "GetNumberOfAccounts"
    End Class

End Class
