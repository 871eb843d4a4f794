' Stand-in for the hidden-string class Strings of 027_MainStateAccount (the part's own strings hidden behind numeric
' ids, Strings.ao(id)). It decodes nothing: each member returns the id's decimal text. Declared in the part's own
' namespace, so that the part's calls find it before Microsoft.VisualBasic.Strings. Parts add only the members they call.
Imports System.Globalization

Friend NotInheritable Class Strings

    ''' <summary>Stand-in for Strings.ao(id) (027_MainStateAccount): the id's decimal text.</summary>
    Friend Shared Function ao(ByVal id As Integer) As String
        Return id.ToString(CultureInfo.InvariantCulture)
    End Function

End Class
