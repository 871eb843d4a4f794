' Stand-in for the hidden-string class g (the parts' own strings hidden behind numeric ids, g.ap(id)).
' It decodes nothing: each member returns the id's decimal text. Parts add only the members they call.
Imports System.Globalization

Friend NotInheritable Class g

    ''' <summary>Stand-in for g.ap(id) (012_MainAccountBook, 021_MainSecurityGain): the id's decimal text.</summary>
    Friend Shared Function ap(ByVal id As Integer) As String
        Return id.ToString(CultureInfo.InvariantCulture)
    End Function

End Class
