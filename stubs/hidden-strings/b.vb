' Stand-in for the hidden-string class b (011_GesFineNotify hides the keys of the popup's state and task
' icons behind its members: b.l, b.k0 ...). It decodes nothing: these members have no number, so each one
' returns its own name as the id's text. Parts add only the members they call.

Friend NotInheritable Class b

    Friend Const k As String = "k"
    Friend Const k0 As String = "k0"
    Friend Const k1 As String = "k1"
    Friend Const k2 As String = "k2"
    Friend Const k3 As String = "k3"
    Friend Const k4 As String = "k4"
    Friend Const kx As String = "kx"
    Friend Const ky As String = "ky"
    Friend Const kz As String = "kz"
    Friend Const l As String = "l"
    Friend Const l0 As String = "l0"
    Friend Const l2 As String = "l2"
    Friend Const l4 As String = "l4"
    Friend Const jz As String = "jz"
    Friend Const [me] As String = "me"
    Friend Const mf As String = "mf"
    Friend Const n6 As String = "n6"

End Class
