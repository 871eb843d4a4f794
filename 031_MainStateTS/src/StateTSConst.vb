' The plain constants of the state report: its own name (the XML section that PluginClass writes as
' "MainStateTS"), and the SQL words and separators its queries and plug-in items are built from. The hidden
' members of the same module are stood in for in stubs/hidden-strings/StateTSConst.vb.
Partial Friend Module StateTSConst

    Friend Const stPLUGIN_NAME As String = "MainStateTS"
    Friend Const stTITLE_MESSAGE As String = "MainStateTS"

    Friend Const stQUERY_SELECT As String = "SELECT * FROM "
    Friend Const stQUERY_WHERE As String = " WHERE "
    Friend Const stQUERY_ORDERBY As String = " ORDER BY "
    Friend Const stQUERY_ASC As String = "ASC"
    Friend Const stQUERY_EQUAL As String = " = "
    Friend Const stQUERY_LEFTPARENTHESIS As String = "("
    Friend Const stQUERY_RIGHTPARENTHESIS As String = ")"
    Friend Const stSQL_IN_REPLACE As String = " IN "
    Friend Const stSQL_ISNULL As String = " IS NULL"
    Friend Const stFUNCTION_MAX As String = "MAX"
    Friend Const stWRITE_AND As String = " AND "
    Friend Const stWRITE_COMA As String = ","
    Friend Const stWRITE_SPACE As String = " "
    Friend Const stSEPARATOR_END_PARENTHESIS As String = ")"
    Friend Const stSEPARATOR_SEP_UNDERSCORE As String = "_"

End Module
