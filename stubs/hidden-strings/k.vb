' Stand-in for the hidden text constants k of 038_SelectSecurity (F_SM.TreeCommands: the SQL of the securities' transactions
' and its separators), whose values are not part of the sources.
' It decodes nothing: each constant holds its own name, as the other stand-ins return their id.
Friend Module k

    Friend Const TSO_TitreRVTous As String = "TSO_TitreRVTous"
    Friend Const TSO_DeleteTSO As String = "TSO_DeleteTSO"
    Friend Const SEPARATOR_SPACE As String = "SEPARATOR_SPACE"
    Friend Const SEPARATOR_PARENTHESE2 As String = "SEPARATOR_PARENTHESE2"

End Module
