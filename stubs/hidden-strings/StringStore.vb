' Stand-in for the hidden-string class StringStore (the parts' own strings hidden behind numeric ids, StringStore.Text(id)).
' It decodes nothing: each member returns the id's decimal text. Parts add only the members they call.
Imports System.Globalization

Friend NotInheritable Class StringStore

    ''' <summary>Stand-in for StringStore.Text(id) (038_SelectSecurity): the id's decimal text.</summary>
    Friend Shared Function Text(ByVal id As Integer) As String
        Return id.ToString(CultureInfo.InvariantCulture)
    End Function

End Class
