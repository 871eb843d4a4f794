Imports System.Globalization

' The third parties (payees) of the accounts: table ThirdPartyMoneyTable (Id, IdAccount, Credit, NameCrypted,
' IdAddress), each name crypted with the key of its account. The list of the holder's third parties is kept in the
' data set table of the same name, with the names decrypted (column NameDecrypted); the third-party panel (039)
' shows it.
Partial Public Module BddMod

    Public Const C_TABLE_THIRDPARTY As String = "ThirdPartyMoneyTable"

    ''' <summary>The holder whose third parties are in the data set table (-1: none loaded).</summary>
    Private iIdHolderThirdPartyList As Integer = -1

    ''' <summary>
    ''' Loads the third parties of the accounts of the holder iIdHolder into the data set table ThirdPartyMoneyTable
    ''' and decrypts their names. bRefresh: read again even when the list of that holder is loaded already.
    ''' </summary>
    Public Sub Get_ThirdPartyList(ByVal bRefresh As Boolean, ByVal iIdHolder As Integer)
        If Not bRefresh AndAlso iIdHolder = iIdHolderThirdPartyList AndAlso oDataSetMain.Tables.Contains(C_TABLE_THIRDPARTY) Then Exit Sub
        Dim oParameters As New ParametersSQL
        oParameters.Add("@Holder", iIdHolder, DbType.Int32)
        LoadTableBddInTableDts(C_TABLE_THIRDPARTY, "SELECT t.Id, t.IdAccount, t.Credit, t.NameCrypted, t.IdAddress FROM " & C_TABLE_THIRDPARTY & " t " &
                               "INNER JOIN AccountOfTable a ON a.Id = t.IdAccount WHERE a.IdHolder = @Holder", oConnection, oDataSetMain, oParameters)
        Dim oTable As DataTable = oDataSetMain.Tables(C_TABLE_THIRDPARTY)
        If Not oTable.Columns.Contains("NameDecrypted") Then oTable.Columns.Add("NameDecrypted", GetType(String))
        For Each oRow As DataRow In oTable.Rows
            Dim iIdAccount As Integer = Convert.ToInt32(oRow("IdAccount"), CultureInfo.InvariantCulture)
            Try
                oRow("NameDecrypted") = New GesFineClass.EncryptData(Get_StringId(0, Integer.MaxValue), Get_StringId(iIdAccount, Integer.MaxValue)).DecryptData(oRow("NameCrypted").ToString)
            Catch ex As Exception
                oRow("NameDecrypted") = oRow("NameCrypted").ToString
            End Try
        Next
        oTable.AcceptChanges()
        iIdHolderThirdPartyList = iIdHolder
    End Sub

    ''' <summary>
    ''' Deletes the third parties whose account no longer exists (and their category links), from the database and
    ''' from the data set table.
    ''' </summary>
    Public Sub Purge_ThirdPartyNotMoreUsed()
        Const stOrphans As String = "SELECT Id FROM " & C_TABLE_THIRDPARTY & " WHERE IdAccount NOT IN (SELECT Id FROM AccountOfTable)"
        Dim oIds As New List(Of Integer)
        Open_Connection(oConnection)
        Using oCommand As New System.Data.SQLite.SQLiteCommand(stOrphans, oConnection)
            Using oReader As System.Data.SQLite.SQLiteDataReader = oCommand.ExecuteReader()
                While oReader.Read()
                    oIds.Add(oReader.GetInt32(0))
                End While
            End Using
        End Using
        If oIds.Count = 0 Then Exit Sub
        If Not ExecuteSQLNonQuery("DELETE FROM LinkThirdPartyCategory WHERE IdThirdParty IN (" & stOrphans & ");DELETE FROM " & C_TABLE_THIRDPARTY & " WHERE Id IN (" & stOrphans & ");",
                                  oConnection, True, True, True, Nothing, String.Empty) Then Exit Sub
        If oDataSetMain.Tables.Contains(C_TABLE_THIRDPARTY) Then
            Dim oTable As DataTable = oDataSetMain.Tables(C_TABLE_THIRDPARTY)
            For Each iId As Integer In oIds
                Dim oRow As DataRow = oTable.Rows.Find(iId)
                If oRow IsNot Nothing Then oRow.Delete()
            Next
            oTable.AcceptChanges()
        End If
    End Sub

    ''' <summary>
    ''' The third party stName (credit or debit, bCredit) of the account iIdAccount: its id in iId. It is added when the
    ''' account has none of that name and kind yet; True when it was added.
    ''' </summary>
    Public Function CtrlAdd_ThirdParty(ByVal iIdAccount As Integer, ByVal stName As String, ByVal bCredit As Boolean, ByRef iId As Integer) As Boolean
        Dim oEncrypt As New GesFineClass.EncryptData(Get_StringId(0, Integer.MaxValue), Get_StringId(iIdAccount, Integer.MaxValue))
        Dim oParameters As New ParametersSQL
        oParameters.Add("@Account", iIdAccount, DbType.Int32)
        oParameters.Add("@Credit", bCredit, DbType.Boolean)
        oParameters.Add("@Name", oEncrypt.EncryptData(If(stName, String.Empty).Trim))
        Dim oId As Object = Nothing
        ExecuteSQLScalar("SELECT Id FROM " & C_TABLE_THIRDPARTY & " WHERE IdAccount = @Account AND Credit = @Credit AND NameCrypted = @Name", oConnection, oId, True, oParameters)
        If oId IsNot Nothing Then
            iId = Convert.ToInt32(oId, CultureInfo.InvariantCulture)
            Return False
        End If
        If Not ExecuteSQLNonQuery("INSERT INTO " & C_TABLE_THIRDPARTY & " (IdAccount, Credit, NameCrypted) VALUES (@Account, @Credit, @Name)", oConnection, True, True, False, oParameters) Then Return False
        ExecuteSQLScalar("SELECT MAX(Id) FROM " & C_TABLE_THIRDPARTY & " WHERE IdAccount = @Account AND Credit = @Credit AND NameCrypted = @Name", oConnection, oId, True, oParameters)
        iId = Convert.ToInt32(oId, CultureInfo.InvariantCulture)
        Return True
    End Function

    ''' <summary>Renames the third parties named stOldName (an account, a security...) to stNewName, in every account.</summary>
    Public Sub Set_ThirdPartyRename(ByVal stOldName As String, ByVal stNewName As String)
        If String.IsNullOrEmpty(stOldName) OrElse stOldName = stNewName Then Exit Sub
        LoadTableBddInTableDts("ThirdPartyRename", "SELECT Id, IdAccount, NameCrypted FROM " & C_TABLE_THIRDPARTY, oConnection, oDataSetMain)
        Dim oSQL As New Text.StringBuilder
        Dim oParameters As New ParametersSQL
        For Each oRow As DataRow In oDataSetMain.Tables("ThirdPartyRename").Rows
            Dim oEncrypt As New GesFineClass.EncryptData(Get_StringId(0, Integer.MaxValue), Get_StringId(Convert.ToInt32(oRow("IdAccount"), CultureInfo.InvariantCulture), Integer.MaxValue))
            If oEncrypt.DecryptData(oRow("NameCrypted").ToString) <> stOldName Then Continue For
            Dim stId As String = Convert.ToString(oRow("Id"), CultureInfo.InvariantCulture)
            oParameters.Add("@Name" & stId, oEncrypt.EncryptData(stNewName))
            oSQL.Append("UPDATE " & C_TABLE_THIRDPARTY & " SET NameCrypted = @Name" & stId & " WHERE Id = " & stId & ";")
        Next
        oDataSetMain.Tables.Remove("ThirdPartyRename")
        If oSQL.Length > 0 AndAlso ExecuteSQLNonQuery(oSQL.ToString, oConnection, True, True, True, oParameters) AndAlso iIdHolderThirdPartyList >= 0 Then Get_ThirdPartyList(True, iIdHolderThirdPartyList)
    End Sub

End Module
