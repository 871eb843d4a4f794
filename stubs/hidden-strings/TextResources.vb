' Stand-in for the hidden-string class TextResources (033_SelectCategory's own strings hidden behind
' numeric ids). It decodes nothing: each member returns the id's decimal text. Parts add only the
' members they call.
Imports System.Globalization

Friend NotInheritable Class TextResources

    ''' <summary>Stand-in for TextResources.ao(id) (033_SelectCategory): the id's decimal text.</summary>
    Friend Shared Function ao(ByVal id As Integer) As String
        Return id.ToString(CultureInfo.InvariantCulture)
    End Function

End Class
