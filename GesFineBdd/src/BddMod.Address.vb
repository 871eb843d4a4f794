Imports System.Globalization

' The addresses of the address book (014) that other parts point to (a third party's address in 039...).
Partial Public Module BddMod

    ''' <summary>An address of the address book.</summary>
    Public Structure Address
        Public iIdAddress As Integer
        Public iIdHolder As Integer
        Public oKind As Object
        Public bNeedUpdateData As Boolean
        Public stNameDecrypted As String
        ' 014_MainAddressBook: the other fields of a contact (AddressBookForm, F_AdBSet, 012 / 015 callers).
        Public iIdClassification As Integer
        Public stAddress1Decrypted As String
        Public stAddress2Decrypted As String
        Public stCodeDecrypted As String
        Public stCityDecrypted As String
        Public stCodeCountry As String
        Public stPhone1Decrypted As String
        Public stPhone2Decrypted As String
        Public stPhone3Decrypted As String
        Public stEmailDecrypted As String
        Public bInMailingList As Boolean
        Public dDateOfBirth As Date
        Public stNoteDecrypted As String
    End Structure

    ''' <summary>The table of the addresses and its id / holder columns.</summary>
    Public Function Get_TableName_ADDRESS() As String
        Return "Address"
    End Function

    Public Function Get_ColumnNameId() As String
        Return "Id"
    End Function

    Public Function Get_ColumnNameIdHolder() As String
        Return "IdHolder"
    End Function

    ''' <summary>The address iIdAddress read from the database; only its id when there is no such row.</summary>
    Public Function Get_AddressFromId(ByVal iIdAddress As Integer) As Address
        Dim oAddress As New Address
        oAddress.iIdAddress = iIdAddress
        Open_Connection(oConnection)
        Using oCommand As New System.Data.SQLite.SQLiteCommand("SELECT " & Get_ColumnNameIdHolder() & " FROM " & Get_TableName_ADDRESS() & " WHERE " & Get_ColumnNameId() & " = @Id", oConnection)
            oCommand.Parameters.AddWithValue("@Id", iIdAddress)
            Dim oValue As Object = oCommand.ExecuteScalar()
            If oValue IsNot Nothing AndAlso Not IsDBNull(oValue) Then oAddress.iIdHolder = Convert.ToInt32(oValue, CultureInfo.InvariantCulture)
        End Using
        Get_AddressDetails(oAddress)
        Return oAddress
    End Function

End Module
