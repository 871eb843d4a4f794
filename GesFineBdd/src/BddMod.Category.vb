' Categories as the transactions of the parts use them (tables Category / SubCategory of 033_SelectCategory).
Partial Public Module BddMod

    ''' <summary>The id of the built-in sub-category number iGesFine2 (SubCategory.iGesFine2), 0 when the database has none.</summary>
    Public Function Get_IdSubCategoryFromG(ByVal iGesFine2 As Integer) As Integer
        Dim oParameters As New ParametersSQL
        oParameters.Add("@g", iGesFine2, DbType.Int32)
        Dim oId As Object = Nothing
        ExecuteSQLScalar("SELECT MIN(iSubCategory) FROM SubCategory WHERE iGesFine2 = @g", oConnection, oId, True, oParameters)
        Return If(oId Is Nothing, 0, Convert.ToInt32(oId, Globalization.CultureInfo.InvariantCulture))
    End Function

End Module
