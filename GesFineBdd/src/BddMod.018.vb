Imports System.Data.SQLite
Imports System.Globalization

' Members of BddMod that the currency rates (018_MainCurrency) use.
Partial Public Module BddMod

    ''' <summary>One rate of a currency on a date (table CurrencyValue), against the reference currency.</summary>
    Public Structure CurrencyValue
        Dim stIdCurrency As String
        Dim dDate As Date
        Dim dbValue As Double
        ''' <summary>Set by the dialog when the data changed, so that the caller reloads.</summary>
        Dim bNeedUpdateData As Boolean
    End Structure

    ''' <summary>The reference currency: its rate is always 1, the others are given against it.</summary>
    Public Const cCurrencySymbol As String = "EUR"
    ''' <summary>The table of the rates loaded in oDataSetMain by the currency plug-in.</summary>
    Public Const strMainTableCur As String = "CurrencyValue"
    ''' <summary>The quote around a text value in SQL.</summary>
    Public Const Chr_Security As String = "'"
    ''' <summary>The library and module called by name from the converter (this one).</summary>
    Public Const cFile_PluginDllBdd As String = "GesFineBdd.dll"
    Public Const cNamespace_BddMod As String = "GesFineBdd.BddMod"
    ''' <summary>The caption of the converter's error messages.</summary>
    Public Const cTextInformation As String = "GesFine"
    ''' <summary>The image of the converter's swap button.</summary>
    Public Const cIconEXTERNAL16 As String = "icon_swap.ico"

    ''' <summary>The currency of the user's region (ISO code), the converter's default currency.</summary>
    Public Function Get_UserInfoGobalVar() As String
        Try
            Return RegionInfo.CurrentRegion.ISOCurrencySymbol
        Catch ex As ArgumentException
            Return String.Empty
        End Try
    End Function

    ''' <summary>
    ''' Adds the rate of a currency on a date to CurrencyValue. Returns the currency's id, or String.Empty
    ''' when it could not be written (the error shown when bShowError).
    ''' </summary>
    Public Function Add_CurrencyValue(ByVal oCurrencyValue As CurrencyValue, ByVal bShowError As Boolean) As String
        Dim oParameters As New ParametersSQL
        oParameters.Add("@IdCurrency", oCurrencyValue.stIdCurrency)
        oParameters.Add("@Date", FormatDate_DateToBdd(oCurrencyValue.dDate.Date))
        oParameters.Add("@Value", oCurrencyValue.dbValue, DbType.Double)
        If ExecuteSQLNonQuery("INSERT INTO CurrencyValue (IdCurrency, Date, Value) VALUES (@IdCurrency, @Date, @Value)", oConnection, bShowError, True, False, oParameters) Then
            Return oCurrencyValue.stIdCurrency
        End If
        Return String.Empty
    End Function

    ''' <summary>
    ''' Gives the reference currency (cCurrencySymbol) its rate 1 on every date that has a rate of another
    ''' currency and none of its own.
    ''' </summary>
    Public Sub Add_CurrencyEURValueMissing(ByVal oConnectionBdd As SQLiteConnection, ByVal oDataSet As DataSet)
        Dim oParameters As New ParametersSQL
        oParameters.Add("@Ref", cCurrencySymbol)
        ExecuteSQLNonQuery("INSERT INTO CurrencyValue (IdCurrency, Date, Value) " &
                           "SELECT DISTINCT @Ref, Date, 1 FROM CurrencyValue WHERE IdCurrency <> @Ref " &
                           "AND Date NOT IN (SELECT Date FROM CurrencyValue WHERE IdCurrency = @Ref)", oConnectionBdd, True, True, True, oParameters)
    End Sub

    ''' <summary>
    ''' The rate of a currency on the last date that has one, on or before dDate; that date is returned in
    ''' dDate. 0 (dDate unchanged) when the currency has no rate up to that date.
    ''' </summary>
    Public Function Get_CurrencyValueDateInfOrEgal(ByVal stIdCurrency As String, ByRef dDate As Date, ByVal bFromDataBase As Boolean) As Decimal
        Dim oDataSet As New DataSet
        Dim oParameters As New ParametersSQL
        oParameters.Add("@IdCurrency", stIdCurrency)
        oParameters.Add("@Date", FormatDate_DateToBdd(dDate.Date))
        LoadTableBddInTableDts("CurrencyValueDate", "SELECT Date, Value FROM CurrencyValue WHERE IdCurrency = @IdCurrency AND Date <= @Date ORDER BY Date DESC LIMIT 1", oConnection, oDataSet, oParameters)
        Dim oTable As DataTable = oDataSet.Tables("CurrencyValueDate")
        If oTable.Rows.Count = 0 Then Return 0
        dDate = CDate(oTable.Rows(0)("Date")).Date
        Return CDec(oTable.Rows(0)("Value"))
    End Function

End Module
