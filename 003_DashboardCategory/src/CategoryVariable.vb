''' <summary>
''' Flags shared by the forms of this part (as InfoVariable in 006_DashboardInfo).
''' </summary>
Public Module CategoryVariable

    ''' <summary>
    ''' Set while code changes the controls itself (loads, resizes, combo fills), so the event
    ''' handlers it raises do nothing.
    ''' </summary>
    Public bGlobalInProgress As Boolean = False

End Module
