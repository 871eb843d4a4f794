' Stand-in for the hidden-string class a (011_GesFineNotify hides the text keys of the popup's tooltips
' behind its members: a.je, a.jj, a.jl). It decodes nothing: these members have no number, so each one
' returns its own name as the id's text. Parts add only the members they call.

Friend NotInheritable Class a

    Friend Const je As String = "je"
    Friend Const jj As String = "jj"
    Friend Const jl As String = "jl"

End Class
