' Offers shared Set_ and Get_ methods that forward straight to the matching HolderSetting
' properties. Each method does a single assignment or a single read with no checks, so empty
' strings and zero or negative ids are stored exactly as given. TimerSessionEnable can be read
' here but not set, and DisplayArchivedHolder and eInCheck have no wrapper in this class.
Imports System.Runtime.CompilerServices

Public Class SetGetSetting

    ''' <summary>
    ''' The id is stored unchanged. Zero is also the value HolderSetting starts with.
    ''' </summary>
    Public Shared Sub Set_IdHolderDefault(ByVal Id As Integer)
        HolderSetting.IdHolderDefault = Id
    End Sub

    Public Shared Sub Set_HolderDefaultCrypted(ByVal stHolderCrypted As String)
        HolderSetting.HolderDefaultCrypted = stHolderCrypted
    End Sub

    Public Shared Sub Set_PasswordDefaultCrypted(ByVal stPasswordCrypted As String)
        HolderSetting.PasswordDefaultCrypted = stPasswordCrypted
    End Sub

    Public Shared Sub Set_PasswordSelectedCrypted(ByVal stPasswordCrypted As String)
        HolderSetting.PasswordSelectedCrypted = stPasswordCrypted
    End Sub

    Public Shared Sub Set_HolderAssociateCrypted(ByVal stHolderAssociateCrypted As String)
        HolderSetting.HolderAssociateCrypted = stHolderAssociateCrypted
    End Sub

    Public Shared Function Get_IdHolderDefault() As Integer
        Return HolderSetting.IdHolderDefault
    End Function

    Public Shared Function Get_HolderDefaultCrypted() As String
        Return HolderSetting.HolderDefaultCrypted
    End Function

    Public Shared Function Get_PasswordDefaultCrypted() As String
        Return HolderSetting.PasswordDefaultCrypted
    End Function

    Public Shared Function Get_PasswordSelectedCrypted() As String
        Return HolderSetting.PasswordSelectedCrypted
    End Function

    Public Shared Function Get_HolderAssociateCrypted() As String
        Return HolderSetting.HolderAssociateCrypted
    End Function

    Public Shared Function Get_TimerSessionEnable() As Boolean
        Return HolderSetting.TimerSessionEnable
    End Function

End Class
