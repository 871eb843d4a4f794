' Keeps holder settings in shared fields behind shared properties, so every caller in the process
' reads and writes one single copy without creating an instance. The properties only store and
' return values. Nothing here encrypts, validates or persists them, so each Crypted string holds
' exactly what a caller set. A separate module exposes one public flag that any code can change
' directly.
Option Strict Off
Option Explicit On

Imports GesFineBdd.BddMod

Public Class HolderSetting

    ''' <summary>
    ''' Stays zero until a caller assigns an id.
    ''' </summary>
    Private Shared _IdHolderDefault As Integer = 0

    ''' <summary>
    ''' The string fields start as String.Empty rather than Nothing, so a read before any setter
    ''' runs gives an empty string.
    ''' </summary>
    Private Shared _HolderDefaultCrypted As String = String.Empty
    Private Shared _PasswordDefaultCrypted As String = String.Empty

    Private Shared _HolderAssociateCrypted As String = String.Empty

    Private Shared _PasswordSelectedCrypted As String = String.Empty

    Private Shared _DisplayArchivedHolder As Boolean = False

    ''' <summary>
    ''' This flag starts True, unlike the other Boolean, and stays True until a caller sets it
    ''' False.
    ''' </summary>
    Private Shared _TimerSessionEnable As Boolean = True

    Public Shared Property IdHolderDefault As Integer
        Get
            Return _IdHolderDefault
        End Get
        Set(ByVal value As Integer)
            _IdHolderDefault = value
        End Set
    End Property

    Public Shared Property HolderDefaultCrypted As String
        Get
            Return _HolderDefaultCrypted
        End Get
        Set(ByVal value As String)
            _HolderDefaultCrypted = value
        End Set
    End Property

    Public Shared Property PasswordDefaultCrypted As String
        Get
            Return _PasswordDefaultCrypted
        End Get
        Set(ByVal value As String)
            _PasswordDefaultCrypted = value
        End Set
    End Property

    Public Shared Property HolderAssociateCrypted As String
        Get
            Return _HolderAssociateCrypted
        End Get
        Set(ByVal value As String)
            _HolderAssociateCrypted = value
        End Set
    End Property

    Public Shared Property PasswordSelectedCrypted As String
        Get
            Return _PasswordSelectedCrypted
        End Get
        Set(ByVal value As String)
            _PasswordSelectedCrypted = value
        End Set
    End Property

    Public Shared Property DisplayArchivedHolder As Boolean
        Get
            Return _DisplayArchivedHolder
        End Get
        Set(ByVal value As Boolean)
            _DisplayArchivedHolder = value
        End Set
    End Property

    Public Shared Property TimerSessionEnable As Boolean
        Get
            Return _TimerSessionEnable
        End Get
        Set(ByVal value As Boolean)
            _TimerSessionEnable = value
        End Set
    End Property

    ''' <summary>
    ''' Starts at NoCheckClick, the idle state (the shared enum's zero value is another member).
    ''' </summary>
    Private Shared _InCheck As CheckStatus = CheckStatus.NoCheckClick
    Public Shared Property eInCheck As CheckStatus
        Get
            Return _InCheck
        End Get
        Set(ByVal value As CheckStatus)
            _InCheck = value
        End Set
    End Property
End Class

''' <summary>
''' A public module field can be reached without qualification anywhere in the project, and no
''' property wraps it, so nothing runs when it changes.
''' </summary>
Public Module HolderVariable

    Public bGlobalInProgress As Boolean = False

End Module
