Public Module SecurityTrendVariable

    ''' <summary>
    ''' Shared by the whole module; stays True only while controls are set from code.
    ''' </summary>
    Public bGlobalInProgress As Boolean = False

End Module
