' The cards (table CB) and cheque books (table CheckBook) of an account (032_SelectAccount writes them) in the combos of
' the transaction dialogs, and the cheque numbers: kept as their digits, shown through the account's cheque mask
' (AccountHolder.stChequeMask: its 0, 9 and # stand for the digits).
Partial Public Module BddMod

    ''' <summary>The cards of the account (not archived, unless iIdSelected), after an empty item (0) when bWithNone; iIdSelected selected. The other options change nothing (not known).</summary>
    Public Sub Get_CBCombo(ByVal oComboBox As ComboBox, ByVal stTable As String, ByVal iIdAccount As Integer, ByVal iIdSelected As Integer, ByVal bWithNone As Boolean, ByVal oOption1 As Object, ByVal oOption2 As Object, ByVal bOption3 As Boolean, ByRef bGlobalInProgress As Boolean)
        Fill_AccountItemCombo(oComboBox, If(String.IsNullOrEmpty(stTable), "CB_Combo", stTable), "SELECT IdCB AS Id, NameCB AS Name, Archived FROM CB WHERE IdAccount = @account ORDER BY IndexLineDGV, IdCB", iIdAccount, iIdSelected, bWithNone, bGlobalInProgress)
    End Sub

    ''' <summary>The cheque books of the account (not archived, unless iIdSelected), after an empty item (0) when bWithNone; iIdSelected selected.</summary>
    Public Sub Get_CheckBookCombo(ByVal oComboBox As ComboBox, ByVal stTable As String, ByVal iIdAccount As Integer, ByVal iIdSelected As Integer, ByVal bWithNone As Boolean, ByVal oOption1 As Object, ByVal oOption2 As Object, ByVal bOption3 As Boolean, ByRef bGlobalInProgress As Boolean)
        Fill_AccountItemCombo(oComboBox, If(String.IsNullOrEmpty(stTable), "CheckBook_Combo", stTable), "SELECT IdCH AS Id, Name, Archived FROM CheckBook WHERE IdAccount = @account ORDER BY NumBegin, IdCH", iIdAccount, iIdSelected, bWithNone, bGlobalInProgress)
    End Sub

    Private Sub Fill_AccountItemCombo(ByVal oComboBox As ComboBox, ByVal stTable As String, ByVal stSQL As String, ByVal iIdAccount As Integer, ByVal iIdSelected As Integer, ByVal bWithNone As Boolean, ByRef bGlobalInProgress As Boolean)
        If oComboBox Is Nothing Then Return
        Dim oParameters As New ParametersSQL
        oParameters.Add("@account", iIdAccount, DbType.Int32)
        LoadTableBddInTableDts("AccountItem_Bdd", stSQL, oConnection, oDataSetMain, oParameters)
        Dim oTable As DataTable = New_IdNameTable(stTable, oComboBox, GetType(Integer))
        If bWithNone Then oTable.Rows.Add(0, String.Empty)
        For Each oRow As DataRow In oDataSetMain.Tables("AccountItem_Bdd").Rows
            If CBool(If(Get_RowValue(oRow, "Archived"), False)) AndAlso CInt(oRow("Id")) <> iIdSelected Then Continue For
            oTable.Rows.Add(oRow("Id"), If(Get_RowValue(oRow, "Name"), String.Empty))
        Next
        oDataSetMain.Tables.Remove("AccountItem_Bdd")
        Fill_IdNameCombo(oComboBox, oTable, iIdSelected, bGlobalInProgress)
    End Sub

    ''' <summary>What the search combo of cards and cheque books offers (none, cards, cheque books); eSelected selected.</summary>
    Public Sub Get_CBCheckBookCombo(ByVal oComboBox As ComboBox, ByVal stTable As String, ByVal eSelected As TCCBCheck, ByRef bGlobalInProgress As Boolean)
        Dim oTable As DataTable = New_IdNameTable(stTable, oComboBox, GetType(Integer))
        oTable.Rows.Add(CInt(TCCBCheck.None), String.Empty)
        oTable.Rows.Add(CInt(TCCBCheck.CB), oRM.GetString("TCCBCheck_CB"))
        oTable.Rows.Add(CInt(TCCBCheck.CheckBook), oRM.GetString("TCCBCheck_CheckBook"))
        Fill_IdNameCombo(oComboBox, oTable, CInt(eSelected), bGlobalInProgress)
    End Sub

    ''' <summary>The digits of a cheque number typed through a mask.</summary>
    Public Function FormatCheque_MaskToBdd(ByVal stText As String, ByVal stMask As String) As String
        If stText Is Nothing Then Return String.Empty
        Return New String(stText.Where(Function(c) Char.IsDigit(c)).ToArray())
    End Function

    ''' <summary>A cheque number (its digits) shown through the mask: the mask's 0, 9 and # take the digits from the right, the others stay; no mask: the digits.</summary>
    Public Function FormatCheque_BddToMask(ByVal stDigits As String, ByVal stMask As String) As String
        If String.IsNullOrEmpty(stMask) OrElse String.IsNullOrEmpty(stDigits) Then Return If(stDigits, String.Empty)
        Dim acResult As Char() = stMask.ToCharArray()
        Dim iDigit As Integer = stDigits.Length - 1
        For i As Integer = acResult.Length - 1 To 0 Step -1
            If acResult(i) = "0"c OrElse acResult(i) = "9"c OrElse acResult(i) = "#"c Then
                acResult(i) = If(iDigit >= 0, stDigits(iDigit), "0"c)
                iDigit -= 1
            End If
        Next
        Dim stResult As String = New String(acResult)
        If iDigit >= 0 Then stResult = stDigits.Substring(0, iDigit + 1) & stResult
        Return stResult
    End Function

    ''' <summary>A stored cheque number as shown in a grid (through the mask).</summary>
    Public Function FormatCheque_BddToDisplay(ByVal stDigits As String, ByVal stMask As String) As String
        Return FormatCheque_BddToMask(stDigits, stMask)
    End Function

    ''' <summary>A typed cheque number put through the mask again.</summary>
    Public Function FormatCheque_MaskToMask(ByVal stText As String, ByVal stMask As String) As String
        Return FormatCheque_BddToMask(FormatCheque_MaskToBdd(stText, stMask), stMask)
    End Function

End Module
