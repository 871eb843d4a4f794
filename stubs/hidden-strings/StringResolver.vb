' Stand-in for the program's hidden-string class StringResolver (StringResolver.ao(id)), whose
' decoder is not part of the sources. It decodes nothing: it returns the id's decimal text.
Imports System.Globalization

Friend NotInheritable Class StringResolver

    Friend Shared Function ao(ByVal id As Integer) As String
        Return id.ToString(CultureInfo.InvariantCulture)
    End Function

End Class
