' Stand-in for the hidden-string class ComShared (011_GesFineNotify hides the process name and the start
' menu path of the main program behind its members: ComShared.gv, .fx, .fz). It decodes nothing: these
' members have no number, so each one returns its own name as the id's text. Parts add only the members
' they call.

Friend NotInheritable Class ComShared

    Friend Const fx As String = "fx"
    Friend Const fz As String = "fz"
    Friend Const gv As String = "gv"

End Class
