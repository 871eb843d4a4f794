Imports GesFineBdd.BddMod

''' <summary>
''' Check state of the classification tree, shared by the whole plug-in.
''' </summary>
Public Class ClassificationSetting

    Private Shared _InCheck As CheckStatus = CheckStatus.NotInCheck
    Public Shared Property eInCheck As CheckStatus
        Get
            Return _InCheck
        End Get
        Set(ByVal value As CheckStatus)
            _InCheck = value
        End Set
    End Property

End Class

Public Module ClassificationVariable

    ''' <summary>
    ''' Raised while code changes checks or combos, so the AfterCheck and change handlers return at
    ''' once.
    ''' </summary>
    Public bGlobalInProgress As Boolean = False

End Module
