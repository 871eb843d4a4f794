' Stand-in for the hidden text constants that 019_MainLoan's LoanForm reads unqualified (MsgDefault, WS00, WS05,
' DEFAULT_RATEANNUAL, PLUGIN_NAME, PLUGIN_NAME_SPACE, Result_And, BddMod_Month: settings section and keys, table
' name, add-on path and class, parts of a result text), whose holder and values are not part of the sources.
' It decodes nothing: each constant holds its own name, as the other stand-ins return their id.
Friend Module LoanFormText

    Friend Const MsgDefault As String = "MsgDefault"
    Friend Const WS00 As String = "WS00"
    Friend Const WS05 As String = "WS05"
    Friend Const DEFAULT_RATEANNUAL As String = "DEFAULT_RATEANNUAL"
    Friend Const PLUGIN_NAME As String = "PLUGIN_NAME"
    Friend Const PLUGIN_NAME_SPACE As String = "PLUGIN_NAME_SPACE"
    Friend Const Result_And As String = "Result_And"
    Friend Const BddMod_Month As String = "BddMod_Month"

End Module
