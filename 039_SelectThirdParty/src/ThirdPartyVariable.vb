''' <summary>
''' True while ApplyParameters bulk-changes tree checks; reset on error.
''' </summary>
Public Module ThirdPartyVariable
    Public bGlobalInProgress As Boolean = False
End Module
