' Stand-in for the hidden-string constants of 024_MainSecurityPerfo (names of plug-in DLLs, classes and methods, settings
' keys and nodes, tables, columns, SQL pieces and text keys, which the code names bare or through holder classes declared
' nowhere: XMLKey, XMLNode, BDDTable). It decodes nothing: these members have no number, so each one returns its own
' name as its text. Parts add only the members they call.

Friend Module SecurityPerfoConst

    Friend Const ColNameTD As String = "ColNameTD"
    Friend Const ColNameTSStock As String = "ColNameTSStock"
    Friend Const ConstCol01Account As String = "ConstCol01Account"
    Friend Const ConstCol04IdSecurity As String = "ConstCol04IdSecurity"
    Friend Const ConstFeuilletNetArch As String = "ConstFeuilletNetArch"
    Friend Const ConstFeuilletNetPosi As String = "ConstFeuilletNetPosi"
    Friend Const ConstListIdCombinationBtwTs As String = "ConstListIdCombinationBtwTs"
    Friend Const ConstNameFunctionServerSelectedGet As String = "ConstNameFunctionServerSelectedGet"
    Friend Const ConstNameMessagePluginFeedBack As String = "ConstNameMessagePluginFeedBack"
    Friend Const ConstNameMessagePluginFeedBackColumn_ColumnDisplayMonoLanguage As String = "ConstNameMessagePluginFeedBackColumn_ColumnDisplayMonoLanguage"
    Friend Const ConstNameMessagePluginFeedBackPrint_MessageOKPrintingProfiles As String = "ConstNameMessagePluginFeedBackPrint_MessageOKPrintingProfiles"
    Friend Const ConstNameMessagePluginFeedBackSummary_FeedBackAdd As String = "ConstNameMessagePluginFeedBackSummary_FeedBackAdd"
    Friend Const ConstNameMessagePluginFeedBack_MessageOKUpTable As String = "ConstNameMessagePluginFeedBack_MessageOKUpTable"
    Friend Const ConstNameMessagePluginRefresh As String = "ConstNameMessagePluginRefresh"
    Friend Const ConstNameMessagePluginRefreshGetAccountModuleSelected As String = "ConstNameMessagePluginRefreshGetAccountModuleSelected"
    Friend Const ConstNameMessagePluginRefreshGetSecurityUpdate As String = "ConstNameMessagePluginRefreshGetSecurityUpdate"
    Friend Const ConstNameMessagePluginRefresh_MessageOKRefresh1 As String = "ConstNameMessagePluginRefresh_MessageOKRefresh1"
    Friend Const ConstPluginName_Account As String = "ConstPluginName_Account"
    Friend Const ConstPluginName_Custom As String = "ConstPluginName_Custom"
    Friend Const ConstPluginName_CustomM02 As String = "ConstPluginName_CustomM02"
    Friend Const ConstPluginName_Perfo As String = "ConstPluginName_Perfo"
    Friend Const ConstPluginName_Perfo_F01 As String = "ConstPluginName_Perfo_F01"
    Friend Const ConstPluginName_SClassification As String = "ConstPluginName_SClassification"
    Friend Const ConstPluginName_SSecurity As String = "ConstPluginName_SSecurity"
    Friend Const ConstSetting_SPerfoGroupingBy As String = "ConstSetting_SPerfoGroupingBy"
    Friend Const ConstSetting_SPerfoPriceOnline As String = "ConstSetting_SPerfoPriceOnline"
    Friend Const ConstSetting_SPerfoTGVTSColumn As String = "ConstSetting_SPerfoTGVTSColumn"
    Friend Const ConstSetting_ServerDirectory_LocDate As String = "ConstSetting_ServerDirectory_LocDate"
    Friend Const ConstStockPerfo As String = "ConstStockPerfo"
    Friend Const ConstTextBinaryOperatorAndEqual As String = "ConstTextBinaryOperatorAndEqual"
    Friend Const ConstTextBinaryOperatorLike As String = "ConstTextBinaryOperatorLike"
    Friend Const ConstTextBinaryOperatorOrEqual As String = "ConstTextBinaryOperatorOrEqual"
    Friend Const ConstTextNumber As String = "ConstTextNumber"
    Friend Const ConstTextcLog03STStockPerfo As String = "ConstTextcLog03STStockPerfo"
    Friend Const ConstTextselect As String = "ConstTextselect"

End Module

''' <summary>The settings keys the plug-in class reads and writes.</summary>
Friend NotInheritable Class XMLKey
    Friend Const Description As String = "Description"
    Friend Const PerfoDateReference As String = "PerfoDateReference"
    Friend Const PerfoIndexTypeTS As String = "PerfoIndexTypeTS"
    Friend Const PerfoSID As String = "PerfoSID"
    Friend Const PerfoTS As String = "PerfoTS"
    Friend Const PerfoTypeDateSelected As String = "PerfoTypeDateSelected"
End Class

''' <summary>The settings node the plug-in class uses.</summary>
Friend NotInheritable Class XMLNode
    Friend Const Setting As String = "Setting"
End Class

''' <summary>The data-set table the plug-in names as its own.</summary>
Friend NotInheritable Class BDDTable
    Friend Const TD As String = "TD"
End Class
