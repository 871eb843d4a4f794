' Library members only 012_MainAccountBook uses.
Partial Public Module BddMod

#Region "Hidden strings (stand-ins)"
    ' The account book names some tables, columns and settings keys through members of BddMod whose texts are
    ' hidden: Get_EnumDesign(id) (table and column names) and the constants below. These are stand-ins: they
    ' decode nothing; Get_EnumDesign returns the id's decimal text, each constant its own name.

    ''' <summary>Stand-in for the hidden names of the account book's tables and columns: the id's decimal text.</summary>
    Public Function Get_EnumDesign(ByVal iId As Integer) As String
        Return iId.ToString(Globalization.CultureInfo.InvariantCulture)
    End Function

    Public Const StNameNode As String = "StNameNode"
    Public Const TABLE_PAYMENT As String = "TABLE_PAYMENT"
    Public Const TABLE_FUTUR As String = "TABLE_FUTUR"
    Public Const TABLE_PAYMENT_FUTUR As String = "TABLE_PAYMENT_FUTUR"
    Public Const XCB_DateMin As String = "XCB_DateMin"
    Public Const XCB_DateMax As String = "XCB_DateMax"
    Public Const XCB_TBAccount As String = "XCB_TBAccount"
    Public Const CST_XA_AccountMinus1 As String = "CST_XA_AccountMinus1"
#End Region

End Module
