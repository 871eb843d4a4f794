' Stand-in for oSTrendMsg, the text holder of 025_MainSecurityTrend (oSTrendMsg.GetString("str_..."): its table,
' column, settings and DLL names), whose resource is not here. It decodes nothing: a key has no number, so it
' returns the key itself as the text.

Friend Module oSTrendMsg

    ''' <summary>Stand-in for oSTrendMsg.GetString(key): the key itself.</summary>
    Friend Function GetString(ByVal stKey As String) As String
        Return stKey
    End Function

End Module
