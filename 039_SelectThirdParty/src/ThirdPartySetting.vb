' Holds shared, process-wide state for the third-party selector; the plugin class sets
' bKeepUnTicked immediately before invoking the tree reload delegate.
Imports System.Windows.Forms
Imports GesFineBdd.BddMod

Public Class ThirdPartySetting
    Private Shared iInCheck As CheckStatus
    Private Shared bbKeepUnTicked As Boolean

    Public Shared Property eInCheck() As CheckStatus
        Get
            Return iInCheck
        End Get
        Set(ByVal value As CheckStatus)
            iInCheck = value
        End Set
    End Property

    ''' <summary>
    ''' True only for LoadData1 refreshes; LoadDataAll and LoadData2 set it False first.
    ''' </summary>
    Public Shared Property bKeepUnTicked() As Boolean
        Get
            Return bbKeepUnTicked
        End Get
        Set(ByVal value As Boolean)
            bbKeepUnTicked = value
        End Set
    End Property
End Class
