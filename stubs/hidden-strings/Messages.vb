' Stand-in for the hidden-string class Messages (025_MainSecurityTrend's own strings hidden behind numeric ids,
' Messages.ap(id)). It decodes nothing: each member returns the id's decimal text. Parts add only the members they call.
Imports System.Globalization

Friend NotInheritable Class Messages

    ''' <summary>Stand-in for Messages.ap(id) (025_MainSecurityTrend): the id's decimal text.</summary>
    Friend Shared Function ap(ByVal id As Integer) As String
        Return id.ToString(CultureInfo.InvariantCulture)
    End Function

End Class
