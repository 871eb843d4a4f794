' Names of F_LS that its SQL and duplicate-name check use and no file declares (written from their callers).
Partial Class F_LS

    ' The SQL pieces, data set table and column of the security lists: their texts are in no file (the lists' table is
    ' read by hidden SQL in F_SM.LoadSecurities): as in the hidden holders' stand-ins, each holds its own name.
    Private Const constDtsSecurityList As String = "constDtsSecurityList"
    Private Const tlBhvSecurityList As String = "tlBhvSecurityList"
    Private Const fdName As String = "fdName"
    Private Const stINSERTINTOSecurityList As String = "stINSERTINTOSecurityList"
    Private Const stSQLColumnAndValue As String = "stSQLColumnAndValue"
    Private Const stSQLNote As String = "stSQLNote"
    Private Const stParenthesisEnd As String = "stParenthesisEnd"
    Private Const stUNITARYUPDATESecurityList As String = "stUNITARYUPDATESecurityList"
    Private Const stSQLColumnAndNote As String = "stSQLColumnAndNote"
    Private Const stSQLWHEREID As String = "stSQLWHEREID"

End Class
