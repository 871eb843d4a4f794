Public Module StateSVariable

    ''' <summary>The report's name: its XML section and the title of its messages.</summary>
    Public Const NameSub As String = "MainStateSecurity"

    ''' <summary>True only while the code itself sets a control (its handlers then do nothing).</summary>
    Public bGlobalInProgress As Boolean = False

End Module
