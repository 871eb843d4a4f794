Imports GesFineBdd.BddMod

''' <summary>
''' Flags shared by the category panel and its dialogs: module members, so one copy serves the whole
''' plug-in.
''' </summary>
Public Module CategoryVariable

    ''' <summary>
    ''' Raised while code changes checks or combos, so the AfterCheck and change handlers return at
    ''' once.
    ''' </summary>
    Public bGlobalInProgress As Boolean = False

    ''' <summary>
    ''' Check state of the tree: Inactive, SelectOne while a user check waits for the timed refresh,
    ''' SelectAll during a double-click toggle.
    ''' </summary>
    Public eInCheck As CheckStatus = CheckStatus.Inactive

End Module
