' Keeps private shared state for the whole process; the limit date takes today's date when the
' type first initializes.
Partial Public NotInheritable Class AppState
    Private Shared _Synchronizer As Boolean = False
    Private Shared _UpdateType As String = String.Empty
    Private Shared _LimitDate As Date = Date.Today
    Private Shared _Updating As Boolean = False
    Private Shared _IsUserAuthentified As Boolean = False
End Class
