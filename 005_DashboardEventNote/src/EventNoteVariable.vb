''' <summary>
''' Flags shared by the forms of this part (as InfoVariable in 006_DashboardInfo).
''' </summary>
Public Module EventNoteVariable

    ''' <summary>
    ''' Set while code changes the controls itself (loads, resizes, combo fills), so the event
    ''' handlers it raises do nothing.
    ''' </summary>
    Public bGlobalInProgress As Boolean = False

    ''' <summary>
    ''' When True the event grid drops its selection on losing the focus; cleared while a dialog
    ''' of the grid is open.
    ''' </summary>
    Public bDeSelectOnLostFocus As Boolean = True

End Module
