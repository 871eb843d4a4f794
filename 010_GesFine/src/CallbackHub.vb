' Exposes public delegate fields that start bound to default handlers, so callers invoke them
' without knowing the target and can rebind them to other methods.
Partial Public Module CallbackHub
    Delegate Sub WorkHandler()
    Delegate Sub StepHandler()
    Public WorkCallback As New WorkHandler(AddressOf InitFromInit)
    Public StepCallback As New StepHandler(AddressOf InitFromSpash)

    ''' <summary>
    ''' The file name and report type are passed ByRef, so the bound handler can change the caller's
    ''' variables.
    ''' </summary>
    Delegate Sub TextPairHandler(ByRef pFileName As String, ByRef pReportType As String, ByVal pSilent As Boolean)
    Public TextPairCallback As New TextPairHandler(AddressOf LoadReportFromAssay)
End Module
