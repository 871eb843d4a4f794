' Stand-in for the hidden-string holder GesFineClass.GFC (sPathDllApp: the file of the list DLL that
' 025_MainSecurityTrend's F_STrend.GridLoad calls). It decodes nothing: the member has no number, so it returns its own
' name as the text. Parts add only the members they call.

Namespace Global.GesFineClass

    Friend NotInheritable Class GFC

        Friend Const sPathDllApp As String = "sPathDllApp"

    End Class

End Namespace
