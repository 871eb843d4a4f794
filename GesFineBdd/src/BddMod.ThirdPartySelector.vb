Imports System.Globalization

' Members that only the third-party selector (039_SelectThirdParty) uses.
Partial Public Module BddMod

    ''' <summary>
    ''' A node of the third-party selector: a debit/credit root (iLevel 0) or the third parties of one name
    ''' (iLevel 1), with their ids and accounts side by side; bGesFine marks the entries that cannot be edited.
    ''' </summary>
    Public Structure ThirdParty
        Public bCredit As Boolean
        Public bGesFine As Boolean
        Public iIdThirdParty() As Integer
        Public iIdAccount() As Integer
        Public iIdAddress As Integer
        Public iLevel As Integer
        Public stNameDecrypted As String
    End Structure

    ''' <summary>The ids as a list for SQL "IN (...)": comma-separated ("3,8,12"); empty for none.</summary>
    Public Function Get_SQLWhereFromIntegerArray(ByVal aiValues As Integer()) As String
        If aiValues Is Nothing Then Return String.Empty
        Return String.Join(",", Array.ConvertAll(aiValues, Function(i) i.ToString(CultureInfo.InvariantCulture)))
    End Function

End Module
