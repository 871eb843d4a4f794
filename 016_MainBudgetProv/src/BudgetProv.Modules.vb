' The settings and state of the budget provision plug-in (BPSetting, BRVariable), declared nowhere in the first
' commit: the members the files read and write.
Friend Module BPSetting
    ''' <summary>The selected budget provision (id).</summary>
    Friend iBP As Integer
    Friend A_NbDecimalMax As Integer = 2
    Friend A_NbDecimalDisplay As Integer = 2
    Friend bNeedUpdateModBPGrid As Boolean = True
    Friend bNeedUpdateModBPGraph As Boolean = True
    ''' <summary>1 = grid, 2 = graph.</summary>
    Friend IndexOfSubPlugin As Integer = 1
    Friend stParametersSaved1 As String = String.Empty
    Friend stParametersSaved2 As String = String.Empty
End Module

Friend Module BRVariable
    ''' <summary>True while the form fills its controls (their events then do nothing).</summary>
    Friend bGlobalInProgress As Boolean
    ''' <summary>True while the tree grid is built.</summary>
    Friend bTGVBuildInProgress As Boolean
End Module
