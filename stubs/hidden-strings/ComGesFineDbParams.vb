' Stand-in for the hidden-string class ComGesFineDbParams (011_GesFineNotify hides the column names of the
' notifications its popup lists behind its members: ComGesFineDbParams.cu, .r, .aa ...). It decodes
' nothing: these members have no number, so each one returns its own name as the id's text. Parts add
' only the members they call.

Friend NotInheritable Class ComGesFineDbParams

    Friend Const aa As String = "aa"
    Friend Const bx As String = "bx"
    Friend Const cd As String = "cd"
    Friend Const cu As String = "cu"
    Friend Const cw As String = "cw"
    Friend Const cx As String = "cx"
    Friend Const cy As String = "cy"
    Friend Const cz As String = "cz"
    Friend Const r As String = "r"

End Class
