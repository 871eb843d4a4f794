' Members that only 013_MainAccountGraph uses.
Partial Public Module BddMod

    ''' <summary>The Boolean of an SQL text (Get_BoolToSQL: "1" / "0"; "True" / "False" is read too).</summary>
    Public Function Get_SQLToBool(ByVal stValue As String) As Boolean
        Dim stTrim As String = If(stValue, String.Empty).Trim
        Return stTrim = "1" OrElse String.Equals(stTrim, Boolean.TrueString, StringComparison.OrdinalIgnoreCase)
    End Function

End Module
