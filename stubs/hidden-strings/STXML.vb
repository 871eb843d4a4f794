' Stand-in for the hidden-string holder GesFineBdd.STXML (settings keys and the data library's file and class
' names, used by 025_MainSecurityTrend's F_STrend.GraphEvents). It decodes nothing: these members have no number, so each
' one returns its own name as the text. Parts add only the members they call.

Namespace Global.GesFineBdd

    Friend NotInheritable Class STXML

        Friend Const FINEBDD As String = "FINEBDD"
        Friend Const CN_GESFINEBDD As String = "CN_GESFINEBDD"
        Friend Const K_LOCAL_ZedGraph_STrend_ExcludedWeekEnd As String = "K_LOCAL_ZedGraph_STrend_ExcludedWeekEnd"

    End Class

End Namespace
