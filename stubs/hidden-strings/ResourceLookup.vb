' Stand-in for the hidden-string class ResourceLookup (018_MainCurrency's own strings hidden behind numeric
' ids). It decodes nothing: ResourceLookup.ao(id) returns the id's decimal text.
Imports System.Globalization

Friend NotInheritable Class ResourceLookup

    Friend Shared Function ao(ByVal id As Integer) As String
        Return id.ToString(CultureInfo.InvariantCulture)
    End Function

End Class
