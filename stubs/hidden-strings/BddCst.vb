' Stand-in for the hidden-string holder BddCst (GesFineBdd.BddCst: column keys, formats and plug-in names used by 021_MainSecurityGain's F_SG.GainGrid). It decodes nothing: these members have no number,
' so each one returns its own name as the text. Parts add only the members they call.

Namespace Global.GesFineBdd

    Friend NotInheritable Class BddCst

        Friend NotInheritable Class ColumnConst
            Friend Const ColumnsAfterRefresh As String = "ColumnsAfterRefresh"
            Friend Const LastDayGain As String = "LastDayGain"
            Friend Const LastDayGainPercentOfTotal As String = "LastDayGainPercentOfTotal"
            Friend Const NextDayGain As String = "NextDayGain"
            Friend Const NextDayGainPercentOfTotal As String = "NextDayGainPercentOfTotal"
        End Class
        Friend NotInheritable Class FormatNumeric
            Friend Const PercentD As String = "PercentD"
        End Class
        Friend NotInheritable Class BoardNameConst
            Friend Const Undefined As String = "Undefined"
        End Class
        Friend Const FilePluginName As String = "FilePluginName"
        Friend Const NamespacePluginName As String = "NamespacePluginName"
        Friend Const NamespacePluginFunction As String = "NamespacePluginFunction"
        Friend Const GetPluginDataSelectedPrg As String = "GetPluginDataSelectedPrg"
        Friend Const PrintGridProcName As String = "PrintGridProcName"

    End Class

End Namespace
