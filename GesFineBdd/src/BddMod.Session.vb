Imports System.Globalization

' What the login loads for the session of a holder: the addresses and the currencies.
Partial Public Module BddMod

    ''' <summary>Loads the addresses of the holder iIdHolder into the data set table of the addresses.</summary>
    Public Sub Get_AddressList(ByVal iIdHolder As Integer)
        Dim oParameters As New ParametersSQL
        oParameters.Add("@Holder", iIdHolder, DbType.Int32)
        LoadTableBddInTableDts(Get_TableName_ADDRESS(), "SELECT * FROM " & Get_TableName_ADDRESS() & " WHERE " & Get_ColumnNameIdHolder() & " = @Holder", oConnection, oDataSetMain, oParameters)
    End Sub

    ''' <summary>The default currency of the database (TableCurrencyDefault, set in F_Cur); the user's region's when none is set.</summary>
    Public Function Get_CurrencyDefault() As String
        Open_Connection(oConnection)
        Using oCommand As New System.Data.SQLite.SQLiteCommand("SELECT id_cy FROM TableCurrencyDefault ORDER BY id_cd LIMIT 1", oConnection)
            Dim oValue As Object = oCommand.ExecuteScalar()
            If oValue IsNot Nothing AndAlso Not IsDBNull(oValue) AndAlso oValue.ToString <> String.Empty Then Return oValue.ToString
        End Using
        Return RegionInfo.CurrentRegion.ISOCurrencySymbol
    End Function

    ''' <summary>Loads the currencies of the database into the data set table TableCurrency.</summary>
    Public Sub Set_CurrencyDatatable()
        LoadTableBddInTableDts("TableCurrency", "SELECT id_cn, id_cy, nm_en FROM TableCurrency ORDER BY id_cy", oConnection, oDataSetMain, Nothing)
    End Sub

End Module
