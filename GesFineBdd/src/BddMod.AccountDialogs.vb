Imports System.Globalization

' Members of the data layer that only 032_SelectAccount (account panel and account dialogs) uses.
Partial Public Module BddMod

#Region "Enums and structures of the account dialogs"

    ''' <summary>How often a paid account (loan, insurance) by period is valued; 0 is "not set".</summary>
    Public Enum APaidValuePeriod
        None
        Month
        Trimester
        Year
    End Enum

    ''' <summary>When a paid account by period is paid; 0 is "not set".</summary>
    Public Enum APaidPaymentDate
        None
        EndOfMonth
        EndOfTrimester
        EndOfYear
    End Enum

    ''' <summary>A cheque book of an account (CheckBookForm, grid of the account dialog).</summary>
    Public Structure CheckBook
        Public iIdCH As Integer
        Public iIdAccount As Integer
        Public iNumBegin As Integer
        Public iNumEnd As Integer
        Public dDateReceipt As Date
        Public bArchived As Boolean
        Public stNameDecrypted As String
    End Structure

    ''' <summary>A cheque book change waiting for the account dialog's save.</summary>
    Public Structure CheckBookUpd
        Public UpdateKind As UpdateType
        Public strCheckBook As CheckBook
    End Structure

    ''' <summary>A card-debit rule of an account (DebitRuleForm, grid of the account dialog).</summary>
    Public Structure CardDebit
        Public iIdCB As Integer
        Public iIdAccount As Integer
        Public iIndexLineDGV As Integer
        Public iDebitDay As Integer
        Public iFixedDay As Integer
        Public iPeriodOfConsideration As Integer
        Public bArchived As Boolean
        Public bDefferedDebit As Boolean
        Public bWorkingDayDebit As Boolean
        Public stNameDecrypted As String
    End Structure

    ''' <summary>A card-debit change waiting for the account dialog's save.</summary>
    Public Structure CardDebitUpdate
        Public UpdateKind As UpdateType
        Public strCB As CardDebit
    End Structure

    ''' <summary>A holder added to or removed from an account, waiting for the account dialog's save.</summary>
    Public Structure HolderAccountAssociateUpd
        Public UpdateKind As UpdateType
        Public strHolder As Holder
        Public strAccount As AccountHolder
    End Structure

    ''' <summary>A rate of a paid account by period (F_Rate), waiting for the account dialog's save.</summary>
    Public Structure RateUpd
        Public UpdateKind As UpdateType
        Public dBeginDate As Date
        Public dcAnnualRate As Decimal
        Public dcBeginAmount As Decimal
    End Structure

#End Region

#Region "Texts and values"

    ''' <summary>The SQL text of a missing value, pasted as is into an INSERT or UPDATE.</summary>
    Public Const SQLNull As String = "NULL"

    ''' <summary>The text of the numeric key iId (oRM), e.g. the title of the account panel's messages.</summary>
    Public Function GetLibelle(ByVal iId As Integer) As String
        Return oRM.GetString(iId.ToString(CultureInfo.InvariantCulture))
    End Function

#End Region

#Region "Accounts"

    Private Function Get_RowValue(ByVal oRow As DataRow, ByVal stColumn As String) As Object
        If oRow Is Nothing OrElse Not oRow.Table.Columns.Contains(stColumn) OrElse IsDBNull(oRow(stColumn)) Then Return Nothing
        Return oRow(stColumn)
    End Function

    Private Function Get_Scalar(ByVal stSQL As String, ByVal oParameters As ParametersSQL) As Object
        LoadTableBddInTableDts("Account_Scalar", stSQL, oConnection, oDataSetMain, oParameters)
        Dim oTable As DataTable = oDataSetMain.Tables("Account_Scalar")
        Dim oValue As Object = Nothing
        If oTable.Rows.Count > 0 AndAlso Not IsDBNull(oTable.Rows(0)(0)) Then oValue = oTable.Rows(0)(0)
        oDataSetMain.Tables.Remove(oTable)
        Return oValue
    End Function

    Private Function Get_RowDate(ByVal oValue As Object) As Date
        If oValue Is Nothing Then Return Date.Today
        If TypeOf oValue Is Date Then Return CDate(oValue)
        Return FormatDate_BddToDate(oValue.ToString)
    End Function

    ''' <summary>
    ''' The account of a row of TA_account (a holder's link to an account: id_account, id_holder, Archiver,
    ''' id_account_associated, account) completed by the account itself as the account dialog stores it (table
    ''' Account, columns as SelectAccountForm.SaveAccount writes them) and the crypted name of its holder
    ''' (TA_holder). Names and bank texts are crypted with the key pair Get_StringId(), Get_StringId().
    ''' </summary>
    Public Function Get_AccountStructureFromDataRow(ByVal oRow As DataRow) As AccountHolder
        Dim oAccount As New AccountHolder
        oAccount.iIdAccount = CInt(If(Get_RowValue(oRow, "id_account"), If(Get_RowValue(oRow, "IdAccount"), 0)))
        oAccount.iIdHolder = CInt(If(Get_RowValue(oRow, "id_holder"), 0))
        oAccount.iIdCurrentAssociated = CInt(If(Get_RowValue(oRow, "id_account_associated"), 0))
        oAccount.bArchived = CBool(If(Get_RowValue(oRow, "Archiver"), False))
        oAccount.stNameCrypted = CStr(If(Get_RowValue(oRow, "account"), String.Empty))
        Dim oParameters As New ParametersSQL
        oParameters.Add("@id", oAccount.iIdHolder, DbType.Int32)
        oAccount.stHolderCrypted = CStr(If(Get_Scalar("SELECT holder FROM TA_holder WHERE id_holder = @id", oParameters), String.Empty))
        oParameters = New ParametersSQL
        oParameters.Add("@id", oAccount.iIdAccount, DbType.Int32)
        LoadTableBddInTableDts("Account_Structure", "SELECT * FROM Account WHERE IdAccount = @id", oConnection, oDataSetMain, oParameters)
        Dim oData As DataRow = Nothing
        If oDataSetMain.Tables("Account_Structure").Rows.Count > 0 Then oData = oDataSetMain.Tables("Account_Structure").Rows(0)
        If oData Is Nothing AndAlso oRow.Table.Columns.Contains("DesHolderCrypted") Then oData = oRow
        Dim oDecrypt As New GesFineClass.EncryptData(Get_StringId(), Get_StringId())
        If oAccount.stNameCrypted = String.Empty Then oAccount.stNameCrypted = CStr(If(Get_RowValue(oData, "DesHolderCrypted"), String.Empty))
        If oAccount.stNameCrypted = String.Empty AndAlso oRow.Table.Columns.Contains("account") Then
            ' A link added for another holder (SelectAccountAssociateCore) takes the name of the account's first link.
            oAccount.stNameCrypted = CStr(If(Get_Scalar("SELECT account FROM TA_account WHERE id_account = @id AND account IS NOT NULL LIMIT 1", oParameters), String.Empty))
        End If
        oAccount.iNbDecimalMax = CInt(If(Get_RowValue(oData, "IdCurrent"), 2))
        oAccount.iNbDecimalDisplay = CInt(If(Get_RowValue(oData, "AlertLow"), 2))
        oAccount.iNbMonthToDisplayTCP = CInt(If(Get_RowValue(oData, "TauxAverageIn"), 2))
        oAccount.oValidatedCheckDate = CType(CInt(If(Get_RowValue(oData, "DefaultMethodCheck"), ACtrlDateType.Less)), ACtrlDateType)
        oAccount.bValidatedCheckBalance = CBool(If(Get_RowValue(oData, "DefaultProfil"), False))
        oAccount.bValidatedCheckPointed = CBool(If(Get_RowValue(oData, "DefaultPeriodicity"), False))
        oAccount.bValidatedAddLine = CBool(If(Get_RowValue(oData, "Visible"), False))
        oAccount.stCurrency = CStr(If(Get_RowValue(oData, "Sit"), String.Empty))
        oAccount.iAlert1 = CInt(If(Get_RowValue(oData, "LimitGraph"), 0))
        oAccount.iAlert2 = CInt(If(Get_RowValue(oData, "NumberCOutstanding"), 0))
        oAccount.iAlert3 = CInt(If(Get_RowValue(oData, "DefaultValue"), 0))
        oAccount.bEnableNotification = CBool(If(Get_RowValue(oData, "AlertEnabled"), False))
        oAccount.Kind = CType(CInt(If(Get_RowValue(oData, "IdKind"), AType.Compte_courant)), AType)
        ' Kind 1: paid to term (RadioButton1, Debit); 2 or none: paid by period (RadioButton2, Credit).
        oAccount.KindPaid = If(CInt(If(Get_RowValue(oData, "Kind"), 0)) = 1, APaidType.Debit, APaidType.Credit)
        oAccount.dcInitialBalance = CDec(If(Get_RowValue(oData, "ValueDate"), 0D))
        oAccount.dcRateToTerm = CDec(If(Get_RowValue(oData, "DateKey"), 0D))
        oAccount.dDateBeginToTerm = Get_RowDate(Get_RowValue(oData, "DateRef"))
        oAccount.iNbMonthToTerm = CInt(If(Get_RowValue(oData, "ValueCalendar"), 0))
        oAccount.ValuePeriodByPeriod = CType(CInt(If(Get_RowValue(oData, "ValuePeriod"), 0)), APaidValuePeriod)
        oAccount.PaymentDateByPeriod = CType(CInt(If(Get_RowValue(oData, "PaymentDate"), 0)), APaidPaymentDate)
        If oAccount.iIdCurrentAssociated = 0 Then oAccount.iIdCurrentAssociated = CInt(If(Get_RowValue(oData, "IdCurrentAssociated"), 0))
        oAccount.iIdClassification = CInt(If(Get_RowValue(oData, "IdLinked"), 0))
        oAccount.stBankCrypted = CStr(If(Get_RowValue(oData, "IdHolder"), String.Empty))
        oAccount.stIBANCrypted = CStr(If(Get_RowValue(oData, "DesOverDraftCrypted"), String.Empty))
        oAccount.stBICCrypted = CStr(If(Get_RowValue(oData, "DesCashCrypted"), String.Empty))
        oAccount.stNotesCrypted = CStr(If(Get_RowValue(oData, "DesCurrencyCrypted"), String.Empty))
        oAccount.stChequeMask = CStr(If(Get_RowValue(oData, "Description"), String.Empty))
        oDataSetMain.Tables.Remove("Account_Structure")
        Try
            Dim stFolder As String = CStr(If(Get_RowValue(oData, "FAccountCrypted"), String.Empty))
            oAccount.stDocDirectoryDecrypted = If(stFolder = String.Empty, String.Empty, oDecrypt.DecryptData(stFolder))
        Catch ex As Exception
            oAccount.stDocDirectoryDecrypted = String.Empty
        End Try
        Try
            oAccount.stNameDecrypted = If(oAccount.stNameCrypted = String.Empty, String.Empty, oDecrypt.DecryptData(oAccount.stNameCrypted))
        Catch ex As Exception
            oAccount.stNameDecrypted = String.Empty
        End Try
        Return oAccount
    End Function

    ''' <summary>The accounts of the holder iIdHolder that are associated with the account iIdAccount; Nothing when none.</summary>
    Public Function Get_AccountFromAccountAssociated(ByVal iIdHolder As Integer, ByVal iIdAccount As Integer) As AccountHolder()
        Dim oParameters As New ParametersSQL
        oParameters.Add("@holder", iIdHolder, DbType.Int32)
        oParameters.Add("@account", iIdAccount, DbType.Int32)
        LoadTableBddInTableDts("TA_account_associated", "SELECT * FROM TA_account WHERE id_holder = @holder AND id_account_associated = @account AND id_account <> @account ORDER BY Affichage", oConnection, oDataSetMain, oParameters)
        Dim oAccounts As New List(Of AccountHolder)
        For Each oRow As DataRow In oDataSetMain.Tables("TA_account_associated").Rows
            oAccounts.Add(Get_AccountStructureFromDataRow(oRow))
        Next
        oDataSetMain.Tables.Remove("TA_account_associated")
        If oAccounts.Count = 0 Then Return Nothing
        Return oAccounts.ToArray()
    End Function

    ''' <summary>The id of the account whose crypted name is stNameCrypted (table Account); 0 when none.</summary>
    Public Function Get_IdAccountBdd(ByVal stNameCrypted As String) As Integer
        Dim oParameters As New ParametersSQL
        oParameters.Add("@name", stNameCrypted)
        Return CInt(If(Get_Scalar("SELECT MAX(IdAccount) FROM Account WHERE DesHolderCrypted = @name", oParameters), 0))
    End Function

    ''' <summary>The interest at term of dcInitialBalance placed iNbMonth months at dcRate % a year (monthly compounding).</summary>
    Public Function Get_InterestAccountToTerm(ByVal iNbDecimalMax As Integer, ByVal dcInitialBalance As Decimal, ByVal iNbMonth As Integer, ByVal dcRate As Decimal) As Decimal
        Dim dValue As Double = CDbl(dcInitialBalance) * Math.Pow(1 + CDbl(dcRate) / 100 / 12, iNbMonth)
        Return Math.Round(CDec(dValue) - dcInitialBalance, iNbDecimalMax, MidpointRounding.AwayFromZero)
    End Function

    ''' <summary>
    ''' The interest of a paid account by period up to dEndDate from its rates (Account_Rate: from each begin date the
    ''' begin amount earns the annual rate, day by day); dcInterestAmount gets the amount earning at the end.
    ''' </summary>
    Public Function Get_InterestAccountByPeriod(ByVal iIdHolder As Integer, ByVal iIdAccount As Integer, ByVal iNbDecimalMax As Integer, ByVal eValuePeriod As APaidValuePeriod, ByVal ePaymentDate As APaidPaymentDate, ByVal oCulture As CultureInfo, ByVal bLoading As Boolean, ByVal dEndDate As Date, ByRef dcInterestAmount As Decimal) As Decimal
        Dim oParameters As New ParametersSQL
        oParameters.Add("@account", iIdAccount, DbType.Int32)
        LoadTableBddInTableDts("Account_RateInterest", "SELECT BeginDate, AnnualRate, BeginAmount FROM Account_Rate WHERE IdAccount = @account ORDER BY BeginDate", oConnection, oDataSetMain, oParameters)
        Dim oRows As DataRowCollection = oDataSetMain.Tables("Account_RateInterest").Rows
        Dim dcInterest As Decimal = 0
        dcInterestAmount = 0
        For i As Integer = 0 To oRows.Count - 1
            Dim dBegin As Date = Get_RowDate(oRows(i)("BeginDate"))
            Dim dEnd As Date = If(i < oRows.Count - 1, Get_RowDate(oRows(i + 1)("BeginDate")), dEndDate)
            If dEnd > dEndDate Then dEnd = dEndDate
            dcInterestAmount = CDec(oRows(i)("BeginAmount"))
            If dEnd > dBegin Then dcInterest += dcInterestAmount * CDec(oRows(i)("AnnualRate")) / 100D * CDec((dEnd - dBegin).TotalDays) / 365D
        Next
        oDataSetMain.Tables.Remove("Account_RateInterest")
        Return Math.Round(dcInterest, iNbDecimalMax, MidpointRounding.AwayFromZero)
    End Function

    ''' <summary>The statements that write the rate changes lRates (RateUpd) of the account iIdAccount (table Account_Rate).</summary>
    Public Function Get_SQLUpdateAccountRate(ByVal iIdAccount As Integer, ByVal lRates As ArrayList) As String
        Dim oSQL As New Text.StringBuilder
        Dim stAccount As String = iIdAccount.ToString(CultureInfo.InvariantCulture)
        For Each oRate As RateUpd In lRates
            Dim stDate As String = "'" & FormatDate_DateToBdd(oRate.dBeginDate) & "'"
            Dim stAmount As String = oRate.dcBeginAmount.ToString(CultureInfo.InvariantCulture)
            Dim stWhere As String = " WHERE IdAccount = " & stAccount & " AND BeginDate = " & stDate & " AND BeginAmount = " & stAmount
            Select Case oRate.UpdateKind
                Case UpdateType.Add
                    oSQL.Append("INSERT INTO Account_Rate (IdAccount, BeginDate, AnnualRate, BeginAmount) VALUES (" & stAccount & ", " & stDate & ", " & oRate.dcAnnualRate.ToString(CultureInfo.InvariantCulture) & ", " & stAmount & ");" & Environment.NewLine)
                Case UpdateType.Modify
                    oSQL.Append("UPDATE Account_Rate SET AnnualRate = " & oRate.dcAnnualRate.ToString(CultureInfo.InvariantCulture) & stWhere & ";" & Environment.NewLine)
                Case UpdateType.Delete
                    oSQL.Append("DELETE FROM Account_Rate" & stWhere & ";" & Environment.NewLine)
            End Select
        Next
        Return oSQL.ToString
    End Function

#End Region

#Region "Check books"

    ''' <summary>A cheque book from a row of the table CheckBook.</summary>
    Public Function Get_CheckBookFromDataRow(ByVal oRow As DataRow) As CheckBook
        Dim oCheckBook As New CheckBook
        oCheckBook.iIdCH = CInt(If(Get_RowValue(oRow, "IdCH"), 0))
        oCheckBook.iIdAccount = CInt(If(Get_RowValue(oRow, "IdAccount"), 0))
        oCheckBook.iNumBegin = CInt(If(Get_RowValue(oRow, "NumBegin"), 0))
        oCheckBook.iNumEnd = CInt(If(Get_RowValue(oRow, "NumEnd"), 0))
        oCheckBook.dDateReceipt = Get_RowDate(Get_RowValue(oRow, "DateReceipt"))
        oCheckBook.bArchived = CBool(If(Get_RowValue(oRow, "Archived"), False))
        oCheckBook.stNameDecrypted = CStr(If(Get_RowValue(oRow, "Name"), String.Empty))
        Return oCheckBook
    End Function

    ''' <summary>
    ''' Adds the cheque book change oUpdate to lUpdates (the changes waiting for the save). A change of a book that is
    ''' only added in this list (oOld) replaces that add, which stays an add; a delete of it removes the add.
    ''' </summary>
    Public Sub Set_ArrayUpdateCheckBook(ByVal lUpdates As ArrayList, ByVal oUpdate As CheckBookUpd, ByVal oOld As Object)
        If oOld IsNot Nothing Then
            Dim oOldBook As CheckBook = CType(oOld, CheckBook)
            For i As Integer = lUpdates.Count - 1 To 0 Step -1
                Dim oPending As CheckBookUpd = CType(lUpdates(i), CheckBookUpd)
                If oPending.strCheckBook.Equals(oOldBook) AndAlso (oPending.UpdateKind = UpdateType.Add OrElse oPending.UpdateKind = UpdateType.Insert_Line) Then
                    If oUpdate.UpdateKind = UpdateType.Delete OrElse oUpdate.UpdateKind = UpdateType.Delete_Order Then
                        lUpdates.RemoveAt(i)
                    Else
                        oPending.strCheckBook = oUpdate.strCheckBook
                        lUpdates(i) = oPending
                    End If
                    Return
                End If
            Next
        End If
        lUpdates.Add(oUpdate)
    End Sub

    ''' <summary>The statements that write the cheque book changes lUpdates (CheckBookUpd) to the table CheckBook.</summary>
    Public Function Get_SQLUpdateCheckBook(ByVal lUpdates As ArrayList) As String
        Dim oSQL As New Text.StringBuilder
        For Each oUpdate As CheckBookUpd In lUpdates
            Dim oBook As CheckBook = oUpdate.strCheckBook
            Dim astValues As String() = {oBook.iIdAccount.ToString(CultureInfo.InvariantCulture), SQLQuoteSecure(oBook.stNameDecrypted), oBook.iNumBegin.ToString(CultureInfo.InvariantCulture), oBook.iNumEnd.ToString(CultureInfo.InvariantCulture), "'" & FormatDate_DateToBdd(oBook.dDateReceipt) & "'", Get_BoolToSQL(oBook.bArchived)}
            Dim stId As String = oBook.iIdCH.ToString(CultureInfo.InvariantCulture)
            Select Case oUpdate.UpdateKind
                Case UpdateType.None
                Case UpdateType.Add, UpdateType.Insert_Line
                    oSQL.Append("INSERT INTO CheckBook (IdAccount, Name, NumBegin, NumEnd, DateReceipt, Archived) VALUES (" & String.Join(", ", astValues) & ");" & Environment.NewLine)
                Case UpdateType.Delete, UpdateType.Delete_Order
                    oSQL.Append("DELETE FROM CheckBook WHERE IdCH = " & stId & ";" & Environment.NewLine)
                Case Else
                    oSQL.Append("UPDATE CheckBook SET IdAccount = " & astValues(0) & ", Name = " & astValues(1) & ", NumBegin = " & astValues(2) & ", NumEnd = " & astValues(3) & ", DateReceipt = " & astValues(4) & ", Archived = " & astValues(5) & " WHERE IdCH = " & stId & ";" & Environment.NewLine)
            End Select
        Next
        Return oSQL.ToString
    End Function

#End Region

#Region "Grids"

    ''' <summary>Selects the whole line of each selected cell of oDGV.</summary>
    Public Sub DGV_SelectLineFromCell(ByVal oDGV As DataGridView)
        For Each oCell As DataGridViewCell In oDGV.SelectedCells
            oDGV.Rows(oCell.RowIndex).Selected = True
        Next
    End Sub

    ''' <summary>The Tag of the current line of oDGV, its index in iIndex; Nothing when no line is current.</summary>
    Public Function DGV_Get_TagRowSelected(ByVal oDGV As DataGridView, Optional ByRef iIndex As Integer = -1) As Object
        iIndex = -1
        If oDGV.CurrentRow Is Nothing Then Return Nothing
        iIndex = oDGV.CurrentRow.Index
        Return oDGV.CurrentRow.Tag
    End Function

#End Region

#Region "Combo boxes of the account dialogs"

    ''' <summary>Gives oComboBox the items (value, text) through the table stTable of oDataSetMain and selects oValue.</summary>
    Private Sub Set_ComboItems(ByVal oComboBox As ComboBox, ByVal stTable As String, ByVal oItems As List(Of KeyValuePair(Of Object, String)), ByVal oType As Type, ByVal oValue As Object, ByRef bGlobalInProgress As Boolean)
        bGlobalInProgress = True
        Try
            Dim oTable As New DataTable(stTable)
            oTable.Columns.Add("Id", oType)
            oTable.Columns.Add("Name", GetType(String))
            For Each oItem As KeyValuePair(Of Object, String) In oItems
                oTable.Rows.Add(oItem.Key, oItem.Value)
            Next
            If oDataSetMain.Tables.Contains(stTable) Then oDataSetMain.Tables.Remove(stTable)
            oDataSetMain.Tables.Add(oTable)
            oComboBox.DataSource = Nothing
            oComboBox.DisplayMember = "Name"
            oComboBox.ValueMember = "Id"
            oComboBox.DataSource = oTable
            If oValue IsNot Nothing Then oComboBox.SelectedValue = Convert.ChangeType(oValue, oType, CultureInfo.InvariantCulture)
        Finally
            bGlobalInProgress = False
        End Try
    End Sub

    ''' <summary>The members of an enumeration of the account dialogs with their texts (key "Enum_Member"), without 0 unless bWithFirst.</summary>
    Private Function Get_EnumItems(ByVal oType As Type, ByVal aoValues As Array) As List(Of KeyValuePair(Of Object, String))
        Dim oItems As New List(Of KeyValuePair(Of Object, String))
        For Each oValue As Object In aoValues
            Dim stName As String = [Enum].GetName(oType, oValue)
            oItems.Add(New KeyValuePair(Of Object, String)(CInt(oValue), If(oRM.GetString(oType.Name & "_" & stName), stName)))
        Next
        Return oItems
    End Function

    ''' <summary>The kinds of account a user can create; eSelected (the current account when none) is selected.</summary>
    Public Sub Get_AccountKindCombo(ByVal oComboBox As ComboBox, ByVal stTable As String, ByVal eSelected As AType, ByRef bGlobalInProgress As Boolean)
        Dim aeKinds As AType() = {AType.Compte_courant, AType.Carte_credit, AType.Carte_paiement, AType.Carte_prepayee_aes, AType.Compte_rider_anniversaire, AType.Compte_poche, AType.CheckBook, AType.Cash, AType.LifeInsurance, AType.Loan, AType.Asset}
        Set_ComboItems(oComboBox, stTable, Get_EnumItems(GetType(AType), aeKinds), GetType(Integer), If(eSelected = AType.None, AType.Compte_courant, eSelected), bGlobalInProgress)
    End Sub

    ''' <summary>The periods of value of a paid account by period; the value oSelected (none: no selection).</summary>
    Public Sub Get_AccountValuePeriodPaidCombo(ByVal oComboBox As ComboBox, ByVal stTable As String, ByVal oSelected As Object, ByRef bGlobalInProgress As Boolean)
        Set_ComboItems(oComboBox, stTable, Get_EnumItems(GetType(APaidValuePeriod), New APaidValuePeriod() {APaidValuePeriod.Month, APaidValuePeriod.Trimester, APaidValuePeriod.Year}), GetType(Integer), If(CInt(If(oSelected, 0)) = 0, Nothing, oSelected), bGlobalInProgress)
    End Sub

    ''' <summary>The payment dates of a paid account by period; the value oSelected (none: no selection).</summary>
    Public Sub Get_AccountPaymentDatePaidCombo(ByVal oComboBox As ComboBox, ByVal stTable As String, ByVal oSelected As Object, ByRef bGlobalInProgress As Boolean)
        Set_ComboItems(oComboBox, stTable, Get_EnumItems(GetType(APaidPaymentDate), New APaidPaymentDate() {APaidPaymentDate.EndOfMonth, APaidPaymentDate.EndOfTrimester, APaidPaymentDate.EndOfYear}), GetType(Integer), If(CInt(If(oSelected, 0)) = 0, Nothing, oSelected), bGlobalInProgress)
    End Sub

    ''' <summary>How a transaction's date is compared with the account's checked date; oSelected is selected.</summary>
    Public Sub Get_KindCompareCombo(ByVal oComboBox As ComboBox, ByVal stTable As String, ByVal oSelected As Object, ByRef bGlobalInProgress As Boolean)
        Set_ComboItems(oComboBox, stTable, Get_EnumItems(GetType(ACtrlDateType), New ACtrlDateType() {ACtrlDateType.Less, ACtrlDateType.Was, ACtrlDateType.Present}), GetType(Integer), If(oSelected, ACtrlDateType.Less), bGlobalInProgress)
    End Sub

    ''' <summary>The classifications of accounts (table AccountClassification), first a "none" item (0) when bWithNone.</summary>
    Public Sub Get_AccountClassificationCombo(ByVal oComboBox As ComboBox, ByVal stTable As String, ByVal bWithNone As Boolean, ByVal oSelected As Object, ByRef bGlobalInProgress As Boolean)
        Dim oItems As New List(Of KeyValuePair(Of Object, String))
        If bWithNone Then oItems.Add(New KeyValuePair(Of Object, String)(0, If(oRM.GetString("Classification_None"), String.Empty)))
        Dim oDecrypt As New GesFineClass.EncryptData(Get_StringId(), Get_StringId())
        LoadTableBddInTableDts("AccountClassification_Combo", "SELECT IdClassification, Name FROM AccountClassification ORDER BY IdClassification", oConnection, oDataSetMain)
        For Each oRow As DataRow In oDataSetMain.Tables("AccountClassification_Combo").Rows
            ' The names are crypted (SelectAccountForm.OnAddClassificationClick); one that does not decrypt shows as it is.
            Dim stName As String = oRow("Name").ToString
            Try
                stName = oDecrypt.DecryptData(stName)
            Catch ex As Exception
            End Try
            oItems.Add(New KeyValuePair(Of Object, String)(CInt(oRow("IdClassification")), stName))
        Next
        oDataSetMain.Tables.Remove("AccountClassification_Combo")
        Set_ComboItems(oComboBox, stTable, oItems, GetType(Integer), If(oSelected Is Nothing OrElse CInt(oSelected) < 0, 0, oSelected), bGlobalInProgress)
    End Sub

    ''' <summary>The two ways of applying a ratio: multiply (True) or divide (False); bSelected is selected.</summary>
    Public Sub Get_RatioTypeCombo(ByVal oComboBox As ComboBox, ByVal stTable As String, ByVal bSelected As Boolean, ByRef bGlobalInProgress As Boolean)
        Dim oItems As New List(Of KeyValuePair(Of Object, String))
        oItems.Add(New KeyValuePair(Of Object, String)(True, If(oRM.GetString("Ratio_Multiply"), "x")))
        oItems.Add(New KeyValuePair(Of Object, String)(False, If(oRM.GetString("Ratio_Divide"), "/")))
        Set_ComboItems(oComboBox, stTable, oItems, GetType(Boolean), bSelected, bGlobalInProgress)
    End Sub

#End Region

#Region "Events of an account"

    ''' <summary>
    ''' An event of the table TW_event (an account's events: presence 1 while it stands; title and text crypted with
    ''' the keys of the event's holder, as Get_SQLUpdateEvent writes them).
    ''' </summary>
    Public Function Get_EventFromDataRow(ByVal oRow As DataRow) As EventNotification
        Dim oEvent As New EventNotification
        oEvent.iIdEvent = CInt(If(Get_RowValue(oRow, "id_event"), 0))
        oEvent.iIdHolder = CInt(If(Get_RowValue(oRow, "id_holder"), 0))
        oEvent.iIdReference = CInt(If(Get_RowValue(oRow, "id_account"), 0))
        oEvent.oType = CType(CInt(If(Get_RowValue(oRow, "type"), 0)), EventNotificationType)
        oEvent.oCriticality = CInt(If(Get_RowValue(oRow, "criticality"), 0))
        oEvent.oStatus = CInt(If(Get_RowValue(oRow, "status"), 0))
        oEvent.dDeadline = Get_RowDate(Get_RowValue(oRow, "deadline"))
        oEvent.iDaysForNotification = CInt(If(Get_RowValue(oRow, "days_notification"), 0))
        Dim oDecrypt As New GesFineClass.EncryptData(Get_StringId(0, Integer.MaxValue), Get_StringId(oEvent.iIdHolder, Integer.MaxValue))
        Try
            oEvent.stTitleDecrypted = oDecrypt.DecryptData(CStr(If(Get_RowValue(oRow, "title"), String.Empty)))
            oEvent.stTextDecrypted = oDecrypt.DecryptData(CStr(If(Get_RowValue(oRow, "text"), String.Empty)))
        Catch ex As Exception
            oEvent.stTitleDecrypted = CStr(If(Get_RowValue(oRow, "title"), String.Empty))
            oEvent.stTextDecrypted = String.Empty
        End Try
        Return oEvent
    End Function

#End Region

End Module
