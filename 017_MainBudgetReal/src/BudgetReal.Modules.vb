' The settings and state of the budget realised plug-in (BRSetting, BPVariable), declared nowhere in the first
' commit: the members the files read and write (PluginClass reads them unqualified).
Friend Module BRSetting
    Friend A_NbDecimalMax As Integer = 2
    Friend A_NbDecimalDisplay As Integer = 2
    Friend bNeedUpdateModBRGrid As Boolean = True
    Friend bNeedUpdateModBRGraphPer As Boolean = True
    Friend bNeedUpdateModBRGraphCatPer As Boolean = True
    Friend bNeedUpdateModBRGraphCat As Boolean = True
    Friend bNeedRebuildGrid As Boolean = True
    Friend DisplayCatWithoutValue As Boolean
    Friend EnableMultiAccount As Boolean
    ''' <summary>1 = grid, 2 = by period, 3 = by category and period, 4 = by category.</summary>
    Friend IndexOfSubPlugin As Integer = 1
    Friend iYear As Integer
    Friend stThirdparty As String = String.Empty
    Friend stParametersSaved1 As String = String.Empty
    Friend stParametersSaved2 As String = String.Empty
    Friend stParametersSaved3 As String = String.Empty
    Friend stParametersSaved4 As String = String.Empty
End Module

Friend Module BPVariable
    ''' <summary>True while the form fills its controls (their events then do nothing).</summary>
    Friend bGlobalInProgress As Boolean
End Module
