' Stand-in for the hidden-string class StringLookup (the parts' own strings hidden behind numeric ids:
' 032_SelectAccount, 015, 016). It decodes nothing: each member returns the id's decimal text.
' Parts add only the members they call.
Imports System.Globalization

Friend NotInheritable Class StringLookup

    ''' <summary>Stand-in for StringLookup.ao(id) (032_SelectAccount): the id's decimal text.</summary>
    Friend Shared Function ao(ByVal id As Integer) As String
        Return id.ToString(CultureInfo.InvariantCulture)
    End Function

    ''' <summary>Stand-in for StringLookup.GetString(id) (032_SelectAccount): the id's decimal text.</summary>
    Friend Shared Function GetString(ByVal id As Integer) As String
        Return id.ToString(CultureInfo.InvariantCulture)
    End Function

    ''' <summary>Stand-in for StringLookup.GetText(id) (032_SelectAccount): the id's decimal text.</summary>
    Friend Shared Function GetText(ByVal id As Integer) As String
        Return id.ToString(CultureInfo.InvariantCulture)
    End Function

    ''' <summary>Stand-in for StringLookup.ap(id) (016_MainBudgetProv): the id's decimal text.</summary>
    Friend Shared Function ap(ByVal id As Integer) As String
        Return id.ToString(CultureInfo.InvariantCulture)
    End Function

End Class
