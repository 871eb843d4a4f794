' Stand-in for the hidden-string class StringTable (the parts' own strings hidden behind numeric ids).
' It decodes nothing: each member returns the id's decimal text. Parts add only the members they call.
Imports System.Globalization

Friend NotInheritable Class StringTable

    ''' <summary>Stand-in for StringTable.ap(id) (020_MainPass): the id's decimal text.</summary>
    Friend Shared Function ap(ByVal id As Integer) As String
        Return id.ToString(CultureInfo.InvariantCulture)
    End Function

    ''' <summary>Stand-in for StringTable.ao(id) (034_SelectClassification, 035_SelectHolder): the id's decimal text.</summary>
    Friend Shared Function ao(ByVal id As Integer) As String
        Return id.ToString(CultureInfo.InvariantCulture)
    End Function

    ''' <summary>Stand-in for StringTable.Lookup(id) (015_MainBillBook): the id's decimal text.</summary>
    Friend Shared Function Lookup(ByVal id As Integer) As String
        Return id.ToString(CultureInfo.InvariantCulture)
    End Function

    ''' <summary>Stand-in for StringTable.GetString(id) (015_MainBillBook): the id's decimal text.</summary>
    Friend Shared Function GetString(ByVal id As Integer) As String
        Return id.ToString(CultureInfo.InvariantCulture)
    End Function

End Class
