' The names F_TSOAddDelShareAll uses and no file declares: its data-set tables, text keys, settings key, the
' plug-ins it asks for and the space before a button's text.
Partial Class F_TSOAddDelShareAll

    Private Const NameDataSet_Link As String = "Account_ShareAll"
    Private Const NameDataSet_FromBase As String = "Combo_ShareAll"
    Private Const NameDataBase_AccountHolder As String = "NameDataBase_AccountHolder"
    Private Const NameMessage_Error As String = "NameMessage_Error"
    Private Const NameMessage_YesOk As String = "NameMessage_YesOk"
    Private Const NameMessage_NoCancel As String = "NameMessage_NoCancel"
    Private Const NameLabel_SpaceButton As String = " "
    Private Const NamceControl_MainEdit As String = "Help"
    Private Const NamePresenter_SecurityTS As String = "MainSecurityTS.dll"
    Private Const NameClass_Main_LostFocus As String = "F_TSOM"
    Private Const NameSub_Main_LostFocus As String = "LostFocus"
    Private Const NameClass_Main_Status As String = "F_TSOM"
    Private Const NameSub_Main_Status As String = "Status"
    Private Const PlugInTS_Share As String = "PluginSecurity"

End Class
