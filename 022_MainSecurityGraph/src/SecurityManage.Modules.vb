' The plug-in's own shared state, which its files read under these names and no file declared.

''' <summary>Raised while the code itself sets controls, so that their change handlers do nothing.</summary>
Public Module SecurityManageVariable
    Public bGlobalInProgress As Boolean
End Module

''' <summary>Settings of the followed-securities panel read at load and the parameters saved by the host.</summary>
Public Module SecurityManageSetting
    Public bDisplayWithoutGraph As Boolean
    Public bDisplayWithoutTS As Boolean
    Public stParametersSaved As String = String.Empty
End Module

''' <summary>Default column settings of the followed-securities tree (TS) and of the price grid (SP).</summary>
Public Module ColumnDefault
    Public TS As String = String.Empty
    Public SP As String = String.Empty
End Module
