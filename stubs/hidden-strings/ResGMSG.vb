' Stand-in for the hidden-string holder ResGMSG of 022_MainSecurityGraph (its message keys). It decodes nothing:
' these members have no number, so each returns its own name as the id's text. Parts add only the members they call.
Friend NotInheritable Class ResGMSG
    Friend Const MSG_Computing As String = "MSG_Computing"
    Friend Const MSG_ShowAlert As String = "MSG_ShowAlert"
    Friend Const MSG_ShowClose As String = "MSG_ShowClose"
    Friend Const MSG_ShowEvent As String = "MSG_ShowEvent"
    Friend Const MSG_True As String = "MSG_True"
End Class
