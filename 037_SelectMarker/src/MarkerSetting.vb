' Keeps one check status shared by all callers, read and written through the shared eInCheck
' property.
Imports GesFineBdd

Public Class MarkerSetting
    Private Shared eoInCheck As BddMod.CheckStatus
    Public Shared Property eInCheck() As BddMod.CheckStatus
        Get
            eInCheck = eoInCheck
        End Get
        Set(ByVal value As BddMod.CheckStatus)
            eoInCheck = value
        End Set
    End Property
End Class
