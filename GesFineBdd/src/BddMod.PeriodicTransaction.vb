Imports System.Globalization
Imports System.Windows.Forms

' Members only 015_MainBillBook (the book of periodic transactions) asks for. The periodic transactions are kept in
' the table TransactionPeriodic (schema section 012_MainAccountBook, columns named after BddMod.TransactionPeriodic,
' texts crypted with the account's key); the transactions they make are the rows of [transaction] whose iIdLinkTCP is
' theirs; the amounts set in advance for coming occurrences are kept in TransactionPeriodicAmount (section
' 015_MainBillBook).
Partial Public Module BddMod

    ''' <summary>The table of oDataSetMain that Load_DataTableForTCP fills.</summary>
    Public Const C_TABLE_TCP As String = "TransactionPeriodic"

    ''' <summary>An amount set in advance for the occurrence iIndex of the periodic transaction iIdTCP, and how it changes.</summary>
    Public Structure MaturityAmount
        Public iIdTCPA As Integer
        Public iIdTCP As Integer
        Public iIndex As Integer
        Public dcAmount As Decimal
        Public UpdateKind As UpdateType
    End Structure

    ''' <summary>
    ''' The statement that adds the periodic transaction oTCP to TransactionPeriodic (its texts crypted with the
    ''' account's key). The callers join several of them and run them at once; when bExecute it is run here, and
    ''' String.Empty is returned when it fails.
    ''' </summary>
    Public Function Add_TransactionPeriodic(ByVal oTCP As TransactionPeriodic, ByVal bExecute As Boolean) As String
        Dim oCrypt As GesFineClass.EncryptData = Get_TransactionCrypt(oTCP.iIdAccount)
        Dim stSQL As String = "INSERT INTO TransactionPeriodic (iIdAccount, iIdCategory, iIdThirdParty, iIdCB, iIdLinkTransaction, Kind, KindTC, IdKind, dcAmount, dDateBegin, dDateLast, dDateEnd, bWorkingDay, bArchived, stLinkCrypted, stNoteCrypted) VALUES (" &
            oTCP.iIdAccount.ToString(CultureInfo.InvariantCulture) & ", " &
            oTCP.iIdCategory.ToString(CultureInfo.InvariantCulture) & ", " &
            Get_TransactionSQLId(oTCP.iIdThirdParty) & ", " &
            Get_TransactionSQLId(oTCP.iIdCB) & ", " &
            Get_TransactionSQLId(oTCP.iIdLinkTransaction) & ", " &
            CInt(oTCP.Kind).ToString(CultureInfo.InvariantCulture) & ", " &
            CInt(oTCP.KindTC).ToString(CultureInfo.InvariantCulture) & ", " &
            CInt(oTCP.IdKind).ToString(CultureInfo.InvariantCulture) & ", " &
            oTCP.dcAmount.ToString(CultureInfo.InvariantCulture) & ", " &
            Get_TransactionSQLDate(oTCP.dDateBegin.Date) & ", " &
            Get_TransactionSQLDate(oTCP.dDateLast) & ", " &
            Get_TransactionSQLDate(oTCP.dDateEnd) & ", " &
            Get_BoolToSQL(oTCP.bWorkingDay) & ", " &
            Get_BoolToSQL(oTCP.bArchived) & ", " &
            Get_TransactionSQLText(If(String.IsNullOrEmpty(oTCP.stLinkDecrypted), String.Empty, oCrypt.EncryptData(oTCP.stLinkDecrypted))) & ", " &
            Get_TransactionSQLText(If(String.IsNullOrEmpty(oTCP.stNoteDecrypted), String.Empty, oCrypt.EncryptData(oTCP.stNoteDecrypted))) & ");"
        If bExecute AndAlso Not ExecuteSQLNonQuery(stSQL, oConnection, True, True, False) Then Return String.Empty
        Return stSQL
    End Function

    ''' <summary>
    ''' The date of the first occurrence after dDateLast of a periodic transaction of periodicity eKind that begins on
    ''' dDateBegin (dDateBegin itself when no occurrence was made yet, dDateLast not set or before it).
    ''' </summary>
    Public Sub UpdateTransactionPeriodicCalculDate(ByVal eKind As TCPType, ByVal dDateBegin As Date, ByVal dDateLast As Date, ByRef dDateResult As Date)
        Dim dDate As Date = dDateBegin.Date
        If dDateLast <> Date.MinValue Then
            While dDate <= dDateLast.Date
                dDate = Get_TCPDateNext(eKind, dDate)
            End While
        End If
        dDateResult = dDate
    End Sub

    ''' <summary>
    ''' The date of the last occurrence before dDate of a periodic transaction of periodicity eKind that begins on
    ''' dDateBegin (dDateBegin when none falls before dDate).
    ''' </summary>
    Public Sub UpdateTransactionPeriodicCalculDateInverse(ByVal eKind As TCPType, ByVal dDateBegin As Date, ByVal dDate As Date, ByRef dDateResult As Date)
        Dim dPrevious As Date = dDateBegin.Date
        Dim dNext As Date = Get_TCPDateNext(eKind, dPrevious)
        While dNext < dDate.Date
            dPrevious = dNext
            dNext = Get_TCPDateNext(eKind, dNext)
        End While
        dDateResult = dPrevious
    End Sub

    ''' <summary>
    ''' Makes the occurrences that fell due of the periodic transactions of the accounts aiIdAccount (as
    ''' UpdateTransactionPeriodic does for a holder). What oIdSession, iNbMonthDisplay, oCulture, bLoading, oOther and
    ''' dDate stand for is not known by the callers (a number, the months shown, Nothing, Date.MinValue): they change
    ''' nothing.
    ''' </summary>
    Public Sub UpdateTransactionPeriodicAccount(ByVal oIdSession As Object, ByVal aiIdAccount As Integer(), ByVal iNbMonthDisplay As Integer, ByVal oCulture As CultureInfo, ByVal bLoading As Boolean, ByVal oOther As Object, ByVal dDate As Date)
        If aiIdAccount Is Nothing OrElse aiIdAccount.Length = 0 Then Return
        Dim stAccounts As String = String.Join(",", aiIdAccount.Select(Function(i) i.ToString(CultureInfo.InvariantCulture)))
        LoadTableBddInTableDts("TransactionPeriodic_Account", "SELECT * FROM TransactionPeriodic WHERE bArchived = 0 AND iIdAccount IN (" & stAccounts & ")", oConnection, oDataSetMain, Nothing)
        Dim oSQL As New Text.StringBuilder
        For Each oRow As DataRow In oDataSetMain.Tables("TransactionPeriodic_Account").Rows
            Dim oTCP As TransactionPeriodic = Get_TCPFromDataRow(oRow)
            Dim dNext As Date
            UpdateTransactionPeriodicCalculDate(oTCP.Kind, oTCP.dDateBegin, oTCP.dDateLast, dNext)
            Add_TCPDueTransactions(oTCP, dNext, oSQL)
        Next
        oDataSetMain.Tables.Remove("TransactionPeriodic_Account")
        If oSQL.Length > 0 Then ExecuteSQLNonQuery(oSQL.ToString, oConnection, True, True, True)
    End Sub

    ''' <summary>
    ''' Deletes the transactions made by the periodic transactions stIdsTCP (ids joined by "-") dated after dDate:
    ''' the occurrences to come of a periodic transaction that is deleted or changed.
    ''' </summary>
    Public Sub DeleteTransactionMaturity(ByVal oHandle As IntPtr, ByVal stIdsTCP As String, ByVal dDate As Date)
        Dim aiIds As New List(Of Integer)
        For Each stId As String In If(stIdsTCP, String.Empty).Split("-"c)
            Dim iId As Integer
            If Integer.TryParse(stId.Trim, NumberStyles.Integer, CultureInfo.InvariantCulture, iId) AndAlso iId > 0 Then aiIds.Add(iId)
        Next
        If aiIds.Count = 0 Then Return
        Dim oParameters As New ParametersSQL
        oParameters.Add("@date", FormatDate_DateToBdd(dDate.Date), DbType.String)
        ExecuteSQLNonQuery("DELETE FROM [transaction] WHERE iIdLinkTCP IN (" & String.Join(",", aiIds) & ") AND dDateReal > @date;", oConnection, True, True, False, oParameters)
    End Sub

    ''' <summary>The statements that save the changes of the amounts set in advance (MaturityAmount) to TransactionPeriodicAmount.</summary>
    Public Function Get_SQLUpdateMaturityAmount(ByVal alMaturityAmount As ArrayList) As String
        Dim oSQL As New Text.StringBuilder
        If alMaturityAmount Is Nothing Then Return String.Empty
        For Each oItem As Object In alMaturityAmount
            If Not TypeOf oItem Is MaturityAmount Then Continue For
            Dim oMA As MaturityAmount = CType(oItem, MaturityAmount)
            Dim stAmount As String = oMA.dcAmount.ToString(CultureInfo.InvariantCulture)
            Select Case oMA.UpdateKind
                Case UpdateType.Add
                    oSQL.AppendLine("INSERT INTO TransactionPeriodicAmount (iIdTCP, iIndex, dcAmount) VALUES (" & oMA.iIdTCP.ToString(CultureInfo.InvariantCulture) & ", " & oMA.iIndex.ToString(CultureInfo.InvariantCulture) & ", " & stAmount & ");")
                Case UpdateType.Update
                    oSQL.AppendLine("UPDATE TransactionPeriodicAmount SET iIndex = " & oMA.iIndex.ToString(CultureInfo.InvariantCulture) & ", dcAmount = " & stAmount & " WHERE iIdTCPA = " & oMA.iIdTCPA.ToString(CultureInfo.InvariantCulture) & ";")
                Case UpdateType.Delete
                    oSQL.AppendLine("DELETE FROM TransactionPeriodicAmount WHERE iIdTCPA = " & oMA.iIdTCPA.ToString(CultureInfo.InvariantCulture) & ";")
            End Select
        Next
        Return oSQL.ToString
    End Function

    ''' <summary>The event (notification) made for the periodic transaction iIdTCP (EventNote, type Reference); an empty one when there is none.</summary>
    Public Function Get_EventFromTCP(ByVal iIdTCP As Integer, ByVal iIdAccount As Integer) As EventNotification
        Dim aoEvents As EventNotification() = Get_EventFromTC(iIdTCP)
        If aoEvents.Length > 0 Then Return aoEvents(0)
        Return New EventNotification
    End Function

    ''' <summary>The statements that save the events of a periodic transaction (EventNotificationUpd), as Get_SQLUpdateEvent.</summary>
    Public Function Get_SQLUpdateEventTCP(ByVal alEvent As ArrayList, ByVal iIdAccount As Integer) As String
        If alEvent Is Nothing Then Return String.Empty
        Return Get_SQLUpdateEvent(New ArrayList(alEvent.Cast(Of Object).Where(Function(o) TypeOf o Is EventNotificationUpd).ToList()))
    End Function

    ''' <summary>The text of a periodicity.</summary>
    Public Function Get_KindTransactionPeriodic(ByVal oKind As Object) As String
        If oKind Is Nothing OrElse IsDBNull(oKind) Then Return String.Empty
        Dim eKind As TCPType = CType(CInt(oKind), TCPType)
        Return If(oRM.GetString("TCPType_" & eKind.ToString), eKind.ToString)
    End Function

    ''' <summary>The periodicities (after an empty item -1 when bWithAll) through the table stTable; oSelected selected.</summary>
    Public Sub Get_TransactionPeriodicKindCombo(ByVal oComboBox As ComboBox, ByVal stTable As String, ByVal bWithAll As Boolean, ByVal oSelected As Object, ByRef bGlobalInProgress As Boolean)
        Dim oTable As DataTable = New_IdNameTable(stTable, oComboBox, GetType(Integer))
        If bWithAll Then oTable.Rows.Add(-1, String.Empty)
        For Each eKind As TCPType In [Enum].GetValues(GetType(TCPType))
            oTable.Rows.Add(CInt(eKind), Get_KindTransactionPeriodic(eKind))
        Next
        Fill_IdNameCombo(oComboBox, oTable, If(oSelected Is Nothing, Nothing, CObj(CInt(oSelected))), bGlobalInProgress)
    End Sub

    ''' <summary>"Yes" or "No" for a Boolean of the database (empty for none).</summary>
    Public Function Get_YesOrNo(ByVal oValue As Object) As String
        If oValue Is Nothing OrElse IsDBNull(oValue) Then Return String.Empty
        Return oRM.GetString(If(CBool(oValue), "G_Yes", "G_No"))
    End Function

    ''' <summary>Shows the sort glyph on the column iColumnIndex (ascending, then descending on a new click) and on no other.</summary>
    Public Sub DGV_Set_ColumnWithGlyph(ByVal oDataGridView As DataGridView, ByVal iColumnIndex As Integer)
        For Each oColumn As DataGridViewColumn In oDataGridView.Columns
            If oColumn.Index = iColumnIndex Then
                oColumn.HeaderCell.SortGlyphDirection = If(oColumn.HeaderCell.SortGlyphDirection = SortOrder.Ascending, SortOrder.Descending, SortOrder.Ascending)
            Else
                oColumn.HeaderCell.SortGlyphDirection = SortOrder.None
            End If
        Next
    End Sub

    ''' <summary>The column that shows a sort glyph (Nothing when none does).</summary>
    Public Function DGV_Get_ColumnWithGlyph(ByVal oDataGridView As DataGridView) As DataGridViewColumn
        For Each oColumn As DataGridViewColumn In oDataGridView.Columns
            If oColumn.HeaderCell.SortGlyphDirection <> SortOrder.None Then Return oColumn
        Next
        Return Nothing
    End Function

    ''' <summary>The setting of a grid's sort: "column index;order" (SortOrder), kept in stSetting.</summary>
    Public Sub DGV_Set_DisplayColumnSort(ByVal oColumns As DataGridViewColumnCollection, ByRef stSetting As String, ByVal iColumnIndex As Integer, ByVal eOrder As SortOrder)
        If iColumnIndex < 0 OrElse iColumnIndex >= oColumns.Count Then Return
        stSetting = iColumnIndex.ToString(CultureInfo.InvariantCulture) & ";" & CInt(eOrder).ToString(CultureInfo.InvariantCulture)
    End Sub

    ''' <summary>Loads into the table C_TABLE_TCP of oDataSetMain the periodic transactions whose ids are listed in stIds ("NULL": none),
    ''' and into the table "Marker" (IdTC, IdMarker) their markers of the ticked holder, which F_TCP (015) reads.</summary>
    Public Sub Load_DataTableForTCP(ByVal stIds As String)
        LoadTableBddInTableDts(C_TABLE_TCP, "SELECT * FROM TransactionPeriodic WHERE iIdTransaction IN (" & If(String.IsNullOrEmpty(stIds), "NULL", stIds) & ")", oConnection, oDataSetMain, Nothing)
        Dim oParameters As New ParametersSQL
        oParameters.Add("@channel", Get_IdHolderChecked(), DbType.Int32)
        LoadTableBddInTableDts("Marker", "SELECT idele AS IdTC, idmrk AS IdMarker FROM r_" & C_PLUGIN_MARKER & " WHERE idchannel = @channel AND idele IN (" & If(String.IsNullOrEmpty(stIds), "NULL", stIds) & ")", oConnection, oDataSetMain, oParameters)
    End Sub

    ''' <summary>An amount as FormatNumber_Transaction, its decimals kept to iNbDecimalDisplay (bEndZero) or only the significant ones, HTML-encoded when bHTML; with the group separator when bGroup.</summary>
    Public Function FormatNumber_Transaction(ByVal dcValue As Decimal, ByVal iNbDecimalMax As Integer, ByVal iNbDecimalDisplay As Integer, ByVal bEndZero As Boolean, ByVal bHTML As Boolean, Optional ByVal bGroup As Boolean = True) As String
        Dim stValue As String = FormatNumber_Transaction(dcValue, iNbDecimalMax, If(bEndZero, iNbDecimalDisplay, 0), bGroup)
        Return If(bHTML, Net.WebUtility.HtmlEncode(stValue), stValue)
    End Function

    ''' <summary>The least height of the panel of an input dialog that shows its last entries and its buttons.</summary>
    Public ReadOnly Property LastDataHeightPanelScale As Integer
        Get
            Return LastDataSplitScale
        End Get
    End Property

End Module
