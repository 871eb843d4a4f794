' Stand-in for the hidden-string holder MainSG_Define of 022_MainSecurityGraph (names of plug-ins, classes,
' routines, settings keys and table prefixes that F_SGraph.Presentation.vb reads). It decodes nothing: these members have no
' number, so each returns its own name as the id's text. Parts add only the members they call.
Friend NotInheritable Class MainSG_Define
    Friend Const MainSGT_FunctionGetTuto As String = "MainSGT_FunctionGetTuto"
    Friend Const MainSGT_Name As String = "MainSGT_Name"
    Friend Const MainSGT_Space As String = "MainSGT_Space"
    Friend Const MainSG_DataGridView_SecurityFollowed As String = "MainSG_DataGridView_SecurityFollowed"
    Friend Const MainSG_FunctionGetSGForm As String = "MainSG_FunctionGetSGForm"
    Friend Const MainSG_Name As String = "MainSG_Name"
    Friend Const MainSG_Panel_Display As String = "MainSG_Panel_Display"
    Friend Const MainSG_Space As String = "MainSG_Space"
    Friend Const MainSG_SplitContainer_GraphFollow As String = "MainSG_SplitContainer_GraphFollow"
    Friend Const MainSG_SubGraphSecurityFollowedVLMain As String = "MainSG_SubGraphSecurityFollowedVLMain"
    Friend Const MainSG_SubGraphSecurityFollowedVLMainControl As String = "MainSG_SubGraphSecurityFollowedVLMainControl"
    Friend Const MainSG_SubGraphSecurityFollowedVLSuffix As String = "MainSG_SubGraphSecurityFollowedVLSuffix"
    Friend Const MainSG_SubPresentation_F_GraphSecurityFollowedVL As String = "MainSG_SubPresentation_F_GraphSecurityFollowedVL"
    Friend Const MainSG_SubPresentation_SecurityInConstruction As String = "MainSG_SubPresentation_SecurityInConstruction"
    Friend Const MainSG_TableLayoutPanel_GraphInfo As String = "MainSG_TableLayoutPanel_GraphInfo"
    Friend Const MainSG_Tuto_Name As String = "MainSG_Tuto_Name"
    Friend Const MainSG_XmlSecurityFollowedList As String = "MainSG_XmlSecurityFollowedList"
    Friend Const MainSG_XmlStockFollowedVLShowAlert As String = "MainSG_XmlStockFollowedVLShowAlert"
    Friend Const MainSG_XmlStockFollowedVLShowClose As String = "MainSG_XmlStockFollowedVLShowClose"
    Friend Const MainSG_XmlStockFollowedVLShowOperation As String = "MainSG_XmlStockFollowedVLShowOperation"
    Friend Const MainSG_XmlStockFollowedVLShowStep As String = "MainSG_XmlStockFollowedVLShowStep"
    Friend Const MainSG_ZGraphControl_Graph As String = "MainSG_ZGraphControl_Graph"
End Class
