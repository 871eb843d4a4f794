' Library members only 025_MainSecurityTrend uses.
Partial Public Module BddMod

#Region "Hidden strings (stand-ins)"
    ' The security trend names the data library's engine (file, class, methods), its data set tables and
    ' columns and some settings keys through members of BddMod whose texts are hidden. These are stand-ins:
    ' they decode nothing; each constant returns its own name.

    Public Const PS_PluginName As String = "PS_PluginName"
    Public Const PS_NameSpace As String = "PS_NameSpace"
    Public Const PS_EngineName As String = "PS_EngineName"
    Public Const PS_EngineLoadBdd As String = "PS_EngineLoadBdd"
    Public Const PS_EngineLoadBdd_ModeFirstLoad As String = "PS_EngineLoadBdd_ModeFirstLoad"
    Public Const PS_EngineLoadFinish As String = "PS_EngineLoadFinish"
    Public Const PS_EngineLoadFinish_ModeCanceled As String = "PS_EngineLoadFinish_ModeCanceled"
    Public Const PS_EnginePurgeList_AddOnly As String = "PS_EnginePurgeList_AddOnly"
    Public Const PS_ValueForSQLWhereClause_NameOfConstant As String = "PS_ValueForSQLWhereClause_NameOfConstant"
    Public Const PS_ClassName As String = "PS_ClassName"
    Public Const PS_ClassNameMod As String = "PS_ClassNameMod"
    Public Const PS_DllFile As String = "PS_DllFile"
    Public Const XTS As String = "XTS"
    Public Const XTSS As String = "XTSS"
    Public Const XTSL As String = "XTSL"
    Public Const XTSMT_IdSecurity As String = "XTSMT_IdSecurity"
    Public Const XTSMT_RcdDate As String = "XTSMT_RcdDate"
    Public Const XTSMT_RcdPrice As String = "XTSMT_RcdPrice"
    Public Const XTSMT_Precision As String = "XTSMT_Precision"
    Public Const XTSMT_IsChecked As String = "XTSMT_IsChecked"
    Public Const XTSL_RcdDate As String = "XTSL_RcdDate"
    Public Const XTSL_RcdPrice As String = "XTSL_RcdPrice"
    Public Const FCT_Equal As String = "FCT_Equal"
    Public Const FCT_Factor As String = "FCT_Factor"
    Public Const FCT_IsSplitted As String = "FCT_IsSplitted"
    Public Const XmlKeyDgvDisplayColumnWidthList_ModTrend As String = "XmlKeyDgvDisplayColumnWidthList_ModTrend"
    Public Const XmlKeyPointTT_ModTrend As String = "XmlKeyPointTT_ModTrend"
#End Region

    ''' <summary>The name (GraphObjTag.stName) of the graph objects drawn from a plug-in's parameters, not by the user.</summary>
    Public Const GraphObjectCreatedByParameter As String = "GraphObjectCreatedByParameter"

    ''' <summary>
    ''' Fills oComboBox (table stTable of oDataSetMain) with the securities that can be the reference index, an
    ''' empty entry first, and selects iIdSelected. The schema marks no security as an index: all are offered.
    ''' </summary>
    Public Sub Get_SecurityIndiceCombo(ByVal oComboBox As ComboBox, ByVal stTable As String, ByVal iIdSelected As Integer, ByRef bInProgress As Boolean)
        Get_SecurityInPortfolioCombo(oComboBox, stTable, True, 0, iIdSelected, bInProgress)
    End Sub

    ''' <summary>
    ''' The ratio by which the prices of the security iIdSecurity are divided for its splits between dStart and
    ''' dEnd. The split table T_SecuritySplit keeps its rate as a text whose form is not known here: 1 (no split).
    ''' </summary>
    Public Function Get_SplitRatioDivision(ByVal stColumnDate As String, ByVal iIdSecurity As Integer, ByVal dStart As Date, ByVal dEnd As Date) As Double
        Return 1
    End Function

End Module
