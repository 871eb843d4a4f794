' Holds a public refresh callback and four private classes that each capture a main form with an
' extension id, two init flags, a SQLite connection and a DataSet. Every constructor takes a
' general Form and casts it to F_Main. The four variants differ only in what they add: nothing, a
' thread flag, or a text.
Partial Public Module FormCallbacks
    ''' <summary>
    ''' Public, so any caller can point it elsewhere; it is typed by FormRefreshHandler at the end
    ''' of the module, which VB resolves regardless of declaration order.
    ''' </summary>
    Public FormRefreshCallback As New FormRefreshHandler(AddressOf RefreshMainForm)

    Private NotInheritable Class MainFormSyncState
        Private mForm As GesFine.F_Main
        Private mInitExtPresta As Boolean
        Private mInitExtSearch As Boolean
        Private mIdExtension As Integer
        ''' <summary>
        ''' Holds the caller's connection reference, not a new connection, so its open or closed
        ''' state is whatever the caller leaves it in.
        ''' </summary>
        Private mSqlConn As SQLite.SQLiteConnection
        Private mDsFicheData As DataSet

        Public Sub New(ByVal pForm As Form, ByVal pIdExtension As Integer, ByVal pInitExtPresta As Boolean, ByVal pInitExtSearch As Boolean, _
                       ByVal pSqlConn As SQLite.SQLiteConnection, ByVal pDsFicheData As DataSet)
            ' CType accepts only an F_Main or Nothing; any other Form throws InvalidCastException
            ' before any field is assigned.
            mForm = CType(pForm, GesFine.F_Main)
            mIdExtension = pIdExtension
            mInitExtPresta = pInitExtPresta
            mInitExtSearch = pInitExtSearch
            mSqlConn = pSqlConn
            mDsFicheData = pDsFicheData
        End Sub
    End Class

    ''' <summary>
    ''' Same fields and constructor as MainFormSyncState, but a distinct type, so one cannot be
    ''' passed where the other is expected.
    ''' </summary>
    Private NotInheritable Class MainFormRetryState
        Private mForm As GesFine.F_Main
        Private mInitExtPresta As Boolean
        Private mInitExtSearch As Boolean
        Private mIdExtension As Integer
        Private mSqlConn As SQLite.SQLiteConnection
        Private mDsFicheData As DataSet

        Public Sub New(ByVal pForm As Form, ByVal pIdExtension As Integer, ByVal pInitExtPresta As Boolean, ByVal pInitExtSearch As Boolean, _
                       ByVal pSqlConn As SQLite.SQLiteConnection, ByVal pDsFicheData As DataSet)
            mForm = CType(pForm, GesFine.F_Main)
            mIdExtension = pIdExtension
            mInitExtPresta = pInitExtPresta
            mInitExtSearch = pInitExtSearch
            mSqlConn = pSqlConn
            mDsFicheData = pDsFicheData
        End Sub
    End Class

    ''' <summary>
    ''' Adds a Boolean to the shared set of captured values, taken from the constructor's last
    ''' argument.
    ''' </summary>
    Private NotInheritable Class MainFormFlagState
        Private mForm As GesFine.F_Main
        Private mInitExtPresta As Boolean
        Private mInitExtSearch As Boolean
        Private mIdExtension As Integer
        Private mSqlConn As SQLite.SQLiteConnection
        Private mDsFicheData As DataSet
        Private mWithThread As Boolean

        Public Sub New(ByVal pForm As Form, ByVal pIdExtension As Integer, ByVal pInitExtPresta As Boolean, ByVal pInitExtSearch As Boolean, _
                       ByVal pSqlConn As SQLite.SQLiteConnection, ByVal pDsFicheData As DataSet, ByVal pWithThread As Boolean)
            mForm = CType(pForm, GesFine.F_Main)
            mIdExtension = pIdExtension
            mInitExtPresta = pInitExtPresta
            mInitExtSearch = pInitExtSearch
            mSqlConn = pSqlConn
            mDsFicheData = pDsFicheData
            mWithThread = pWithThread
        End Sub
    End Class

    ''' <summary>
    ''' Adds a string to the shared set of captured values, taken from the constructor's last
    ''' argument.
    ''' </summary>
    Private NotInheritable Class MainFormTextState
        Private mForm As GesFine.F_Main
        Private mInitExtPresta As Boolean
        Private mInitExtSearch As Boolean
        Private mIdExtension As Integer
        Private mSqlConn As SQLite.SQLiteConnection
        Private mDsFicheData As DataSet
        Private mText As String

        Public Sub New(ByVal pForm As Form, ByVal pIdExtension As Integer, ByVal pInitExtPresta As Boolean, ByVal pInitExtSearch As Boolean, _
                       ByVal pSqlConn As SQLite.SQLiteConnection, ByVal pDsFicheData As DataSet, ByVal pText As String)
            mForm = CType(pForm, GesFine.F_Main)
            mInitExtPresta = pInitExtPresta
            mInitExtSearch = pInitExtSearch
            mIdExtension = pIdExtension
            mSqlConn = pSqlConn
            mDsFicheData = pDsFicheData
            mText = pText
        End Sub
    End Class

    ''' <summary>
    ''' Receives the form already typed as F_Main, so its handlers need no cast.
    ''' </summary>
    Public Delegate Sub FormRefreshHandler(ByVal pForm As GesFine.F_Main, ByVal pFlag As Boolean)
End Module
