''' <summary>The captions of GesFine's messages, as 003_DashboardCategory names them.</summary>
Public NotInheritable Class message

    ''' <summary>The caption of a message that has only an OK button.</summary>
    Public Const Message_OnlyOk As String = "GesFine"

End Class
