' Stand-in for the hidden-string class GlobalsMain of 012_MainAccountBook (the module, class and method names of the state plug-in (F_ABM.Balances)).
' It decodes nothing: these members have no number, so each one returns its own name as the id's text.
' Parts add only the members they call.

Friend NotInheritable Class GlobalsMain

    Friend Const F_ABM As String = "F_ABM"
    Friend Const M_GetState As String = "M_GetState"
    Friend Const M_SaveState As String = "M_SaveState"
    Friend Const Plugin_Module As String = "Plugin_Module"

End Class
