' Members only 022_MainSecurityGraph asks for.

''' <summary>The message box's icon names, which 022 gives as a message caption.</summary>
Public NotInheritable Class FGMsg_Icon
    Public Const IconError As String = "IconError"
End Class
