Imports System.Data.SQLite

' Import/export formats (how a file's columns map to the program's data): their table, structures and lists.
' Chosen in FormatSelectForm (010), edited in FormatDetailForm (010), read by the imports and exports (012, 014, 026).
Partial Public Module BddMod

    ''' <summary>The data table of the formats offered in a format combo.</summary>
    Public Const TAB_FORMAT As String = "T_Format"
    Public Const TAB_FORMAT_EXTENSION As String = "T_FormatExtension"
    Public Const COL_FORMAT_EXTENSION As String = "stExtension"
    Public Const DEFAULT_FORMAT_EXTENSION As String = "csv"
    Public Const SQL_FORMAT_EXTENSION_BEGIN As String = "SELECT stExtension FROM T_Format WHERE iIdFormat="
    Public Const SQL_END As String = ";"


    ''' <summary>The kinds of data a format describes.</summary>
    Public Enum FormatDataType
        None = 0
        Data = 1
        Transaction
        Security
        Price
        HistoricalPrice
        ObjPosition
        TEXT_NUM
        Csv
        Xml
        BaseDeDonnees
        FichierPDF
        TexteHTML
        DocumentFusionnable
        DocumentXHTML
        Script
        Batterie
        COD_MATR_NIV_DIP_EMP_TR
        COD_MATR_NIV_DIP_TR
        CO_EMP_TR
        Mail_Evaluations
        Papier_ECM
        Papier_Examen
        Papier_Autre
    End Enum

    ''' <summary>The columns a format may hold, in file order (also the structure of a source's elements).</summary>
    Public Enum FormatColumn
        None = 0
        cst_Int_ColumnReference = 1
        cst_Int_Columncivility
        cst_Int_Columnindividual
        cst_Int_Columncorporation
        cst_Int_ColumnFunction
        cst_Int_ColumnPostAddress
        cst_Int_ColumnPostComplement
        cst_Int_ColumnPostCodeCedex
        cst_Int_ColumnPostTown
        cst_Int_ColumnCountry
        cst_Int_ColumnPhone
        cst_Int_ColumnTitle_dialog
        cst_Int_ColumnTitle_message
        cst_Int_ColumnNote
        cst_Int_ColumnIdeNoNote
        cst_Int_ColumnActive
        cst_Int_ColumnDateCreation
        ''' <summary>A rate or a price (the imports of BddMod.Notification).</summary>
        cst_Int_ColumnValue
    End Enum

    ''' <summary>The field separators of a format's files.</summary>
    Public Enum FormatFieldSeparator
        Semicolon = 0
        Comma = 1
        Tabulation = 2
        Space = 3
    End Enum

    Public Structure FormatImport
        Public iIdFormat As Integer
        Public stName As String
        Public oKind As FormatDataType
        Public stExtension As String
        Public bStartRow As Boolean
        Public oFieldSeparator As FormatFieldSeparator
        Public stTextSeparator As String
        Public oListOfColumns() As FormatColumn
    End Structure

    ''' <summary>What the format dialog returns: the format and the file chosen (and for an export of transactions, the account).</summary>
    Public Structure FormatFile
        Public iIdFormat As Integer
        Public stFile As String
        Public bSetCategoryAuto As Boolean
        Public iIdSecurityAccount As Integer
        Public iIdSecurity As Integer
    End Structure


    ''' <summary>The separator text of oSeparator.</summary>
    Public Function ImportFormatFieldSeparator(ByVal oSeparator As FormatFieldSeparator) As String
        Select Case oSeparator
            Case FormatFieldSeparator.Comma : Return ","
            Case FormatFieldSeparator.Tabulation : Return vbTab
            Case FormatFieldSeparator.Space : Return " "
            Case Else : Return ";"
        End Select
    End Function

    ''' <summary>
    ''' Fills oComboBox with the formats of the kind oKind (table stTable of oDataSetMain: iIdFormat, stName) and
    ''' selects iIdFormat, else the first one.
    ''' </summary>
    Public Sub Get_FormatListCombo(ByVal oComboBox As ComboBox, ByVal stTable As String, ByVal iIdFormat As Integer, ByVal oKind As FormatDataType, ByRef bInProgress As Boolean)
        Dim oParameters As New ParametersSQL
        oParameters.Add("@Kind", CInt(oKind), DbType.Int32)
        LoadTableBddInTableDts(stTable, "SELECT iIdFormat, stName FROM T_Format WHERE iKind = @Kind ORDER BY stName", oConnection, oDataSetMain, oParameters)
        Dim oTable As DataTable = oDataSetMain.Tables(stTable)
        Dim bBefore As Boolean = bInProgress
        bInProgress = True
        Try
            oComboBox.DataSource = Nothing
            oComboBox.DisplayMember = "stName"
            oComboBox.ValueMember = "iIdFormat"
            oComboBox.DataSource = oTable
            oComboBox.SelectedIndex = If(oTable.Rows.Count > 0, 0, -1)
            For i As Integer = 0 To oTable.Rows.Count - 1
                If CInt(oTable.Rows(i)("iIdFormat")) = iIdFormat Then oComboBox.SelectedIndex = i : Exit For
            Next
        Finally
            bInProgress = bBefore
        End Try
    End Sub

    ''' <summary>
    ''' The format iIdFormat (iIdFormat 0 when there is none). bColumns: its columns are read too, into
    ''' oListOfColumns and, when stTableColumns is given, into that table of oDataSet (column iColumn, in file order).
    ''' </summary>
    Public Function Get_FormatImportFromId(ByVal oConnectionBdd As SQLiteConnection, ByVal oDataSet As DataSet, ByVal iIdFormat As Integer, ByVal bColumns As Boolean, ByVal bAll As Boolean, ByVal stTableColumns As String, ByVal bSilent As Boolean) As FormatImport
        Dim oFormat As New FormatImport
        Dim oParameters As New ParametersSQL
        oParameters.Add("@Id", iIdFormat, DbType.Int32)
        Dim oDts As New DataSet
        LoadTableBddInTableDts(TAB_FORMAT, "SELECT * FROM T_Format WHERE iIdFormat = @Id", oConnectionBdd, oDts, oParameters)
        If oDts.Tables(TAB_FORMAT).Rows.Count = 0 Then Return oFormat
        Dim oRow As DataRow = oDts.Tables(TAB_FORMAT).Rows(0)
        oFormat.iIdFormat = CInt(oRow("iIdFormat"))
        oFormat.stName = oRow("stName").ToString()
        oFormat.oKind = CType(If(oRow("iKind") Is DBNull.Value, 0, CInt(oRow("iKind"))), FormatDataType)
        oFormat.stExtension = oRow("stExtension").ToString()
        oFormat.bStartRow = oRow("bStartRow") IsNot DBNull.Value AndAlso CInt(oRow("bStartRow")) <> 0
        oFormat.oFieldSeparator = CType(If(oRow("iFieldSeparator") Is DBNull.Value, 0, CInt(oRow("iFieldSeparator"))), FormatFieldSeparator)
        oFormat.stTextSeparator = oRow("stTextSeparator").ToString()
        If bColumns Then
            Dim stTable As String = If(String.IsNullOrEmpty(stTableColumns), "T_FormatColumn", stTableColumns)
            If oDataSet Is Nothing Then oDataSet = oDts
            LoadTableBddInTableDts(stTable, "SELECT iColumn FROM T_FormatColumn WHERE iIdFormat = @Id ORDER BY iIndex", oConnectionBdd, oDataSet, oParameters)
            Dim oRows As DataRowCollection = oDataSet.Tables(stTable).Rows
            ReDim oFormat.oListOfColumns(oRows.Count - 1)
            For i As Integer = 0 To oRows.Count - 1
                oFormat.oListOfColumns(i) = CType(CInt(oRows(i)("iColumn")), FormatColumn)
            Next
        End If
        Return oFormat
    End Function

    ''' <summary>The id of the format named stName of the kind oKind (0 when there is none).</summary>
    Public Function Get_FormatIdFromName(ByVal oKind As FormatDataType, ByVal stName As String) As Integer
        Dim oParameters As New ParametersSQL
        oParameters.Add("@Kind", CInt(oKind), DbType.Int32)
        oParameters.Add("@Name", stName)
        Dim oDts As New DataSet
        LoadTableBddInTableDts(TAB_FORMAT, "SELECT iIdFormat FROM T_Format WHERE iKind = @Kind AND stName = @Name", oConnection, oDts, oParameters)
        If oDts.Tables(TAB_FORMAT).Rows.Count = 0 Then Return 0
        Return CInt(oDts.Tables(TAB_FORMAT).Rows(0)("iIdFormat"))
    End Function

    ''' <summary>Stores oFormat (new when iIdFormat is 0, then given its id); bColumns: its columns are written anew.</summary>
    Public Sub AddModify_FormatImport(ByRef oFormat As FormatImport, ByVal bColumns As Boolean)
        If oFormat.iIdFormat <= 0 Then
            ExecuteSQLNonQuery("INSERT INTO T_Format (stName) VALUES ('');", oConnection, True, True)
            oFormat.iIdFormat = Get_LastInsertId()
        End If
        Dim oParameters As New ParametersSQL
        oParameters.Add("@Id", oFormat.iIdFormat, DbType.Int32)
        oParameters.Add("@Name", If(oFormat.stName, String.Empty))
        oParameters.Add("@Kind", CInt(oFormat.oKind), DbType.Int32)
        oParameters.Add("@Extension", If(oFormat.stExtension, String.Empty))
        oParameters.Add("@StartRow", If(oFormat.bStartRow, 1, 0), DbType.Int32)
        oParameters.Add("@FieldSeparator", CInt(oFormat.oFieldSeparator), DbType.Int32)
        oParameters.Add("@TextSeparator", If(oFormat.stTextSeparator, String.Empty))
        ExecuteSQLNonQuery("UPDATE T_Format SET stName=@Name, iKind=@Kind, stExtension=@Extension, bStartRow=@StartRow, iFieldSeparator=@FieldSeparator, stTextSeparator=@TextSeparator WHERE iIdFormat=@Id;", oConnection, True, True, False, oParameters)
        If bColumns Then
            ExecuteSQLNonQuery("DELETE FROM T_FormatColumn WHERE iIdFormat=@Id;", oConnection, True, True, False, oParameters)
            If oFormat.oListOfColumns IsNot Nothing Then
                For i As Integer = 0 To oFormat.oListOfColumns.Length - 1
                    Dim oColumnParameters As New ParametersSQL
                    oColumnParameters.Add("@Id", oFormat.iIdFormat, DbType.Int32)
                    oColumnParameters.Add("@Index", i, DbType.Int32)
                    oColumnParameters.Add("@Column", CInt(oFormat.oListOfColumns(i)), DbType.Int32)
                    ExecuteSQLNonQuery("INSERT INTO T_FormatColumn (iIdFormat, iIndex, iColumn) VALUES (@Id, @Index, @Column);", oConnection, True, True, False, oColumnParameters)
                Next
            End If
        End If
    End Sub

End Module
