' Names of F_Sa that no file declares, written from their callers: the text keys of its captions and messages
' (texts in GesFineBdd/src/Texts/038_SelectSecurity.resx), its combos' data set tables, the plug-in functions it
' calls and the settings keys of its icon and help.
Partial Class F_Sa

    Private Const cMsgBox_Error As String = GesFineBdd.BddMod.stCatRoot_SecuritySetting
    Private Const cSpace As String = " "
    Private Const cTable_SASignal As String = "SASignal_Combo"
    Private Const cTable_SAType As String = "SAType_Combo"
    Private Const cPluginUtil_FuncSet_IconToXmlFile As String = "Set_IconToXmlFile"
    Private Const cPluginUtil_FuncSet_HelpProvider As String = "Set_HelpProvider"
    Private Const cXml_Icon16_KeyFileName As String = "SecurityAlertIcon16"
    Private Const cXml_HelpName As String = GesFineBdd.BddMod.stCatRoot_HelpNamespace

    Private Const cRM_Add_SecurityAlert_Title As String = "SA_Add_Title"
    Private Const cRM_Modify_SecurityAlert_Title As String = "SA_Modify_Title"
    Private Const cRM_Signal_Text As String = "SA_Signal"
    Private Const cRM_Kind_Text As String = "SA_Kind"
    Private Const cRM_Value_Text As String = "SA_Value"
    Private Const cRM_NumberOfDay_Text As String = "SA_NumberOfDay"
    Private Const cRM_Days_Text As String = "SA_Days"
    Private Const cRM_Begin_Text As String = "SA_Begin"
    Private Const cRM_End_Text As String = "SA_End"
    Private Const cRM_OK_Button As String = "SA_OK"
    Private Const cRM_Cancel_Button As String = "SA_Cancel"
    Private Const cRM_ValueCantBeNulMsg As String = "SA_ValueCantBeNul"
    Private Const cRM_DateBeginCantBeNulMsg As String = "SA_DateBeginCantBeNul"
    Private Const cRM_DateBeginMoreDateEndMsg As String = "SA_DateBeginMoreDateEnd"
    Private Const cRm_SecurityAlertExistMsg As String = "SA_AlertExist"
    Private Const cRm_StringCompulsory As String = "SA_Compulsory"

End Class
