' Stand-in for the hidden-string class f (the parts' own strings hidden behind numeric ids, f.ao(id)).
' It decodes nothing: each member returns the id's decimal text. Parts add only the members they call.
Imports System.Globalization

Friend NotInheritable Class f

    ''' <summary>Stand-in for f.ao(id) (005_DashboardEventNote, 028_MainStateClassif): the id's decimal text.</summary>
    Friend Shared Function ao(ByVal id As Integer) As String
        Return id.ToString(CultureInfo.InvariantCulture)
    End Function

End Class
