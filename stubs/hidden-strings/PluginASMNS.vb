' Stand-in for the hidden-string holder PluginASMNS (settings keys of 021_MainSecurityGain's PluginClass). It decodes nothing: these members have no number,
' so each one returns its own name as the text. Parts add only the members they call.

Friend NotInheritable Class PluginASMNS

    Friend Const stGraphXValue As String = "stGraphXValue"
    Friend Const stGraphYValue As String = "stGraphYValue"

End Class
