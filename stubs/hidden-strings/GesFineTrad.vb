' Stand-in for the hidden-string holder PathXmlTrad (GesFineTrad.PathXmlTrad: the settings key of the help file, used by 021_MainSecurityGain's PluginClass). It decodes nothing: these members have no number,
' so each one returns its own name as the text. Parts add only the members they call.

Namespace Global.GesFineTrad

    Friend NotInheritable Class PathXmlTrad

        Friend Const stHelp As String = "stHelp"

    End Class

End Namespace
