' Shared registry with a public ArrayList of items plus private shared flags, a counter and two
' strings.
Partial Public NotInheritable Class ItemRegistry
    Public Shared Items As New ArrayList
    Private Shared InitFromSplash As Boolean = False
    Private Shared Updating As Integer = 0
    Private Shared StringValue1 As String = String.Empty
    Private Shared StringValue2 As String = String.Empty
End Class
