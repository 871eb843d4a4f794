' The names F_TSOM.EditDelete (edit and delete of the selected transaction) uses and no file declares: the table of the
' security transactions and its columns, the plug-ins it asks for, its settings key and its texts.
Partial Public Class F_TSOM

    Private Const STRUC_DT_TSO As String = stTableTSO
    Private Const STRUC_TSO_COL_ID_TSO As String = stTableTSO
    Private Const COL_PK_ID As String = "Id"
    Private Const STRUC_PFO_COL_ID_ENTRY As String = "Id"
    Private Const STRUC_TSO_COL_ID_SECURITY As String = "IdSecurityStock"
    Private Const STRUC_TSO_COL_ID_ACCOUNT As String = "IdAccount"
    Private Const STRUC_TSO_COL_TSSTATUS As String = "Status"
    Private Const STRUC_TSO_COL_TCP_PLACEMENT_TC As String = "IdLinkType"
    Private Const STRUC_TSO_COL_ID_TC As String = "IdLinkTransaction"
    Private Const STRUC_DT_TC As String = "TC"
    Private Const UI_SECURITY_DAILY As String = "PluginSecurity"
    Private Const UI_TC_MAIN As String = "MainAccountBook"
    Private Const STR_XML_SECURITYTS_MAIN As String = "SecurityTSMain"
    Private Const STR_GRID_SECURITY_TS_MAIN As String = "GRID_SECURITY_TS_MAIN"
    Private Const STR_GRID_SECURITY_TS_MAIN_COL_DATE As String = "GRID_SECURITY_TS_MAIN_COL_DATE"
    Private Const STR_ERROR As String = "Error"
    Private Const AddInDir As String = "AddIn"
    Private Const STR_DLL_File As String = "AddIn.dll"
    Private Const STR_DLL_Class As String = "AddIn"
    Private Const STR_DLL_Function_GetIdPlugIn As String = "GetIdPlugIn"

End Class
