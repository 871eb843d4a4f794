' The fields of a text export (012 F_ABM.TransactionFile, .ExportExchange, .ExportText, 014, 026) written as the export format (FormatImport) asks: texts
' between its text separator, dates and numbers in the invariant culture.
Imports System.Globalization

Partial Public Module BddMod

    ''' <summary>A text field: between the format's text separator (a separator inside it doubled).</summary>
    Public Function ExportFormatText(ByVal stText As String, ByVal oFormat As FormatImport) As String
        Dim stSeparator As String = If(oFormat.stTextSeparator, String.Empty)
        Dim stValue As String = If(stText, String.Empty).Replace(Environment.NewLine, " ")
        If stSeparator = String.Empty Then Return stValue
        Return stSeparator & stValue.Replace(stSeparator, stSeparator & stSeparator) & stSeparator
    End Function

    ''' <summary>A date field (yyyy-MM-dd; with bTime the time too); between the text separator when bText.</summary>
    Public Function ExportFormatDate(ByVal dDate As Date, ByVal oFormat As FormatImport, ByVal bText As Boolean, ByVal bTime As Boolean) As String
        Dim stValue As String = dDate.ToString(If(bTime, "yyyy-MM-dd HH:mm:ss", "yyyy-MM-dd"), CultureInfo.InvariantCulture)
        Return If(bText, ExportFormatText(stValue, oFormat), stValue)
    End Function

    ''' <summary>A number field (invariant culture, point as decimal separator); between the text separator when bText.</summary>
    Public Function ExportFormatNumber(ByVal dcValue As Decimal, ByVal oFormat As FormatImport, ByVal bText As Boolean) As String
        Dim stValue As String = dcValue.ToString(CultureInfo.InvariantCulture)
        Return If(bText, ExportFormatText(stValue, oFormat), stValue)
    End Function

    ''' <summary>The category of a transaction row (its sub-category's category, by the rows' iIdCategory): its name.</summary>
    Public Function ExportFormatCat(ByVal oFormat As FormatImport, ByVal oRow As DataRow, ByVal bCredit As Boolean) As String
        Return ExportFormatText(Get_ExportCategoryName(oRow, False), oFormat)
    End Function

    ''' <summary>The sub-category of a transaction row: its name.</summary>
    Public Function ExportFormatSubCat(ByVal oFormat As FormatImport, ByVal oRow As DataRow, ByVal bCredit As Boolean) As String
        Return ExportFormatText(Get_ExportCategoryName(oRow, True), oFormat)
    End Function

    ''' <summary>The markers of a transaction row (Get_stMarkerFromTC).</summary>
    Public Function ExportFormatMarker(ByVal oFormat As FormatImport, ByVal oRow As DataRow) As String
        Dim iId As Integer = 0
        If oRow IsNot Nothing AndAlso oRow.Table.Columns.Contains("idLine") AndAlso Not IsDBNull(oRow("idLine")) Then iId = CInt(oRow("idLine"))
        Return ExportFormatText(Get_stMarkerFromTC(iId, TCorTCPorTSO.TC), oFormat)
    End Function

    ''' <summary>The name of the category (or sub-category) of the row's iIdCategory (a sub-category id).</summary>
    Private Function Get_ExportCategoryName(ByVal oRow As DataRow, ByVal bSubCategory As Boolean) As String
        If oRow Is Nothing OrElse Not oRow.Table.Columns.Contains("iIdCategory") OrElse IsDBNull(oRow("iIdCategory")) Then Return String.Empty
        Dim oParameters As New ParametersSQL
        oParameters.Add("@sub", CInt(oRow("iIdCategory")), DbType.Int32)
        Dim stSQL As String = If(bSubCategory, "SELECT * FROM SubCategory WHERE iSubCategory = @sub", "SELECT * FROM Category WHERE iCategory = (SELECT iCategory FROM SubCategory WHERE iSubCategory = @sub)")
        LoadTableBddInTableDts("Export_Category", stSQL, oConnection, oDataSetMain, oParameters)
        Dim oTable As DataTable = oDataSetMain.Tables("Export_Category")
        Dim stName As String = If(oTable.Rows.Count > 0, Get_CategoryName(oTable.Rows(0)), String.Empty)
        oDataSetMain.Tables.Remove(oTable)
        Return stName
    End Function

End Module
