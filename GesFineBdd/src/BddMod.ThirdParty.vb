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

End Module
