' Keeps one process-wide CheckStatus value in a shared field, read and written through the shared
' eInCheck property.
Imports GesFineBdd.BddMod

Public Class LoanSetting
    Private Shared fa As GesFineBdd.BddMod.CheckStatus

    Public Shared Property eInCheck As GesFineBdd.BddMod.CheckStatus
        Get
            Return fa
        End Get
        Set
            fa = Value
        End Set
    End Property

End Class
