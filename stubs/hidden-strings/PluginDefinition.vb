' Stand-in for the hidden-string holder PluginDefinition of 022_MainSecurityGraph (names of the program's event
' plug-in, its class and routines). It decodes nothing: each member returns its own name as the id's text.
Friend NotInheritable Class PluginDefinition
    Friend Const PLUGIN_LINK1 As String = "PLUGIN_LINK1"
    Friend Const PLUGIN_LINK7 As String = "PLUGIN_LINK7"
    Friend Const PUBLICRUNCLASS As String = "PUBLICRUNCLASS"
    Friend Const SUB_APPEVENTS_PLUGINHELP As String = "SUB_APPEVENTS_PLUGINHELP"
    Friend Const SUB_APPEVENTS_PLUGINRAISESUBSTATIC As String = "SUB_APPEVENTS_PLUGINRAISESUBSTATIC"
End Class
