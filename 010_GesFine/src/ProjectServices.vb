''' <summary>The running program (its folder, title, version) as the dialogs ask for it.</summary>
Friend Module ProjectServices

    Friend Function GetApplication() As My.MyApplication
        Return My.Application
    End Function

End Module
