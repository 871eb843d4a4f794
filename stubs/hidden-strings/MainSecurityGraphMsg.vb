' Stand-in for the hidden texts of 022_MainSecurityGraph's chart: the message function MsgGF_Get(id) (F_SGraph.CommonLayout)
' and the My.Resources texts of F_SGraph.Oscillators, whose resource file is not part of the sources. It decodes nothing:
' MsgGF_Get returns the id's decimal text, each resource its own name. Parts add only the members they call.
Friend Module MainSecurityGraphMsg
    Friend Function MsgGF_Get(ByVal iId As Integer) As String
        Return iId.ToString()
    End Function
End Module

Namespace My.Resources
    Friend Module Resources
        Friend ReadOnly Property STR_ButtonMSG As String = "STR_ButtonMSG"
        Friend ReadOnly Property STR_StockMarketIndicatorRSILibelle1 As String = "STR_StockMarketIndicatorRSILibelle1"
        Friend ReadOnly Property STR_StockMarketIndicatorSTCLibelle1 As String = "STR_StockMarketIndicatorSTCLibelle1"
        Friend ReadOnly Property STR_StockMarketIndicatorROCLibelle1 As String = "STR_StockMarketIndicatorROCLibelle1"
    End Module
End Namespace
