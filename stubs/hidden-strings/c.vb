' Stand-in for the hidden text constants of 019_MainLoan's LoanMainForm (c.op: its settings section and message
' title; c.ck0: its column-settings key; c.ps20: the suffix of a rate), whose values are not part of the sources.
' It decodes nothing: each constant holds its own name, as the other stand-ins return their id.
Friend Module c

    Friend Const op As String = "op"
    Friend Const ck0 As String = "ck0"
    Friend Const ps20 As String = "ps20"

End Module
