' Stand-in for the hidden texts of 012_MainAccountBook's module AccountBookVariable (the names of the period
' plug-in's DLL, class and function, of the account panel's plug-in and of the transaction table, and the SQL
' that deletes transactions; F_ABM.NewModifyDelete, F_Input). It decodes nothing: these members have no number, so each one
' returns its own name as the id's text. Parts add only the members they call. The module's flags are in
' 012_MainAccountBook/src/AccountBook.Modules.vb.

Partial Module AccountBookVariable

    Friend Const AccountBookPlugin As String = "AccountBookPlugin"
    Friend Const sDirResources As String = "sDirResources"
    Friend Const sDllName As String = "sDllName"
    Friend Const sDllClassName As String = "sDllClassName"
    Friend Const sFct_Get_CurrentIdPeriodToDisplayName As String = "sFct_Get_CurrentIdPeriodToDisplayName"
    Friend Const sPluginLeftName As String = "sPluginLeftName"
    Friend Const sSqlDeleteTCById1 As String = "sSqlDeleteTCById1"
    Friend Const sSqlDeleteTCById2 As String = "sSqlDeleteTCById2"
    Friend Const sTableTCName As String = "sTableTCName"

End Module
