' Stand-in for the hidden resource class My.Resources.Word of 022_MainSecurityGraph (its .resx is not here). It
' decodes nothing: each member returns its own name as the id's text. Parts add only the members they call.
Namespace My.Resources
    Friend NotInheritable Class Word
        Friend Shared ReadOnly Property Val_TitleMsgError As String = "Val_TitleMsgError"
        Friend Shared ReadOnly Property Val_TitleMsgError2 As String = "Val_TitleMsgError2"
    End Class
End Namespace
