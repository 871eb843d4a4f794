' Stand-in for the hidden-string class Res (011_GesFineNotify hides the table, column and message names
' of its notification queries behind numeric ids: Res.Text(id)). It decodes nothing: each member
' returns the id's decimal text. Parts add only the members they call.
Imports System.Globalization

Friend NotInheritable Class Res

    ''' <summary>Stand-in for Res.Text(id) (011_GesFineNotify): the id's decimal text.</summary>
    Friend Shared Function Text(ByVal id As Integer) As String
        Return id.ToString(CultureInfo.InvariantCulture)
    End Function

End Class
