''' <summary>
''' Shares one global in-progress flag, read when applying loan grid columns.
''' </summary>
Public Module LoanVariable
    Public bGlobalInProgress As Boolean = False
End Module
