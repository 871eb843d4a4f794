Public Module SecurityTrendVariable

    ''' <summary>
    ''' Shared by the whole module; stays True only while controls are set from code.
    ''' </summary>
    Public bGlobalInProgress As Boolean = False

    ''' <summary>The plug-in's key (its DLL's name): its settings section, and its name in the history and status bar.</summary>
    Public Const sMainDefTitle As String = "MainSecurityTrend"

End Module
