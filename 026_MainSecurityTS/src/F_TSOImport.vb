' Builds and runs a review grid for transactions read from an import file, then writes the rows
' the user keeps into the database for the chosen account. Open turns each imported record into a
' typed row of the "ComboAcc" table, checks it with Ctrl_TSImportRowValid, and copies it in
' security order into "SortedData", which the virtual grid reads cell by cell. Edits in the grid
' are written back to both tables by row ID, so the two tables must stay in step. The OK handler
' checks that payment states agree and may delete existing transactions. It then sends SQL in
' batches, rebuilds the stock and closes; closing drops the temporary tables and clears the import
' status.
Imports GesFineBdd
Imports GesFineBdd.BddMod

''' <summary>
''' Form shown by F_TSOM for one import run. Open must be the entry point, because it wires the
''' handlers, builds every table the grid handlers read and only then shows the form.
''' </summary>
Public Class F_TSOImport

    ' Internal variables

    Private iWidthMaster As Integer
    Private iHeightMaster As Integer
    ''' <summary>
    ''' Calling form, kept so its Tool_TSO control can be disabled in Open and enabled again in
    ''' Me_FormClosed. While this form is open the user cannot start a second import from the
    ''' caller.
    ''' </summary>
    Private oF_TSOMLinked As F_TSOM
    ''' <summary>
    ''' Data of the account chosen in CB_Account. It is refreshed on each combo change outside a
    ''' global operation. Its decimal counts drive the amount, nominal and interest formatting in
    ''' the grid, and its id is checked by the OK handler before anything is written.
    ''' </summary>
    Private sAccountData As GesFineBdd.BddMod.AccountHolder

    ' Public variables

    Public oHandleParent As IntPtr

    ' Constructor

    Sub New()
        InitializeComponent()
    End Sub

    ' Classic external functions

    ''' ----------------------------------------------------------------
    ''' <summary>
    ''' Open the form
    ''' </summary>
    ''' <param name="oF_TSOMSource">Form TSO related</param>
    ''' <param name="oListTSImport">Transactions read from the import</param>
    ''' <param name="iNbEngIgnored">Number of ignored lines</param>
    ''' ----------------------------------------------------------------
    Public Overloads Sub Open(ByVal oF_TSOMSource As F_TSOM, oListTSImport As SortedList, ByVal iNbEngIgnored As Integer)
        ' Count of rows judged TSIStatus.Ok during the build; it is shown next to the total in the
        ' status label.
        Dim iRow As Integer
        Dim dtImportSQL As DataTable
        Dim drTSI() As DataRow
        Dim oTreeView As TreeView
        Dim stSplit() As String
        Dim stName As String
        Dim oTSI As BddMod.TransactionSecurityOriginImportText
        Dim stFilter As String
        Dim stStructureCol As String
        Dim iNb As Integer
        Dim oColumn As DataColumn
        Dim iCycle As Integer
        Dim oDataRow As DataRow
        Dim oTSIStatus As BddMod.TSIStatus
        Dim oTSStatus As BddMod.TSStatus
        Dim oSecurity As BddMod.SecurityStock
        Dim iCount As Integer
        Dim drImport As DataRow
        Try
            ' Add functions
            Run_SubStaticFromPlugin(System.IO.Path.Combine(My.Application.Info.DirectoryPath,
                                                           stSysFolderAdd),
                                    stSysFileFunctionExternal,
                                    "Add_MainSecurityTS_DataColumnsImportTSO",
                                    oRM.GetString("stInfoRuleGeneral"), True)
            ' Fill info
            oF_TSOMLinked = oF_TSOMSource
            ' The order matters: handlers are wired before the form is created, texts are set
            ' next, and scaling last, so that iWidthMaster and iHeightMaster are filled before
            ' Open sizes the form.
            Me_AddHandler()
            Me_SetObject(Me)
            Me_DisposeObject(Me)
            ' Fills CB_Account before the tables are built; the grid's amount formatting depends
            ' on the account data chosen through this combo.
            Get_AccountCombo(CB_Account, "DtsMain", False, 0, False, True, False, bGlobalInProgress, False)
            ' Input in main table
            If oDataSetMain.Tables("ComboAcc") IsNot Nothing Then
                oDataSetMain.Tables.Remove("ComboAcc")
            End If
            oDataSetMain.Tables.Add("ComboAcc")
            ' Comma-joined list of column names, split below into one DataColumn each. A column
            ' name that itself held a comma would split into two wrong columns.
            stStructureCol = stColIdImport + "," + stColSecurity + "," + stColIdSecurity + "," + stColType + "," + stColPayment + "," + stColDate + "," +
                stColAmount + "," + stColNb + "," + stColQuo + "," + stColNom + "," + stColAcc + "," + stColExp + "," + stColOri + "," + stColRec + "," + stColPerfo + "," + stColNote + "," + stColStatus + "," + stColID + "," +
                stColIdHolder + "," + stColNbDecimalMaxSecurity + "," + stColNbDecimalMaxPrice + "," + stColNbDecimalDisplayPrice + "," + stColNbDecimalMaxCalcul + "," + stColOData + "," + stColImport + "," + stColStatusImport
            stSplit = stStructureCol.Split(","c)
            For iNb = 0 To stSplit.Length - 1
                oColumn = New DataColumn
                oColumn.ColumnName = stSplit(iNb)
                Select Case stSplit(iNb)
                    ' Typing each column here lets later code use CInt, CDec, CDate and CBool on
                    ' stored values. Names not matched in any Case fall back to Object, as the
                    ' stored SecurityStock in stColOData does.
                    Case stColID, stColIdSecurity, stColIdHolder, stColType, stColPayment, stColStatus, stColTypePayOri, stColStatusOri, stColIdOri,
                         stColNbDecimalMaxSecurity, stColNbDecimalMaxPrice, stColNbDecimalDisplayPrice, stColNbDecimalMaxCalcul, stColStatusImport
                        oColumn.DataType = GetType(Int64)
                    Case stColNb, stColQuo, stColAmount, stColNom, stColAcc
                        oColumn.DataType = GetType(Double)
                    Case stColDate, stColExp, stColOri, stColRec
                        oColumn.DataType = GetType(Date)
                    Case stColPerfo, stColImport
                        oColumn.DataType = GetType(Boolean)
                    Case stColISIN, stColSecurity, stColNote, stColIdImport
                        oColumn.DataType = GetType(String)
                    Case Else
                        oColumn.DataType = GetType(Object)
                End Select
                oDataSetMain.Tables("ComboAcc").Columns.Add(oColumn)
            Next
            With oDataSetMain.Tables("ComboAcc")
                ' The row ID is the primary key. Rows.Find in the push handler depends on it, and
                ' Clone carries the key over to "SortedData".
                .PrimaryKey = {oDataSetMain.Tables("ComboAcc").Columns(stColID)}
            End With
            ' Load transactions from plug-in of securities
            oTreeView = CType(Get_Plugin(stPlgCodeIdSymbol, True).ReturnControlOfItems, TreeView)
            ' Reads the SortedList by key, not by position, so the list must be keyed 1 to Count.
            ' Each key becomes the row ID and primary key value that links the two tables.
            For iCycle = 1 To oListTSImport.Count
                oTSI = CType(oListTSImport(iCycle), BddMod.TransactionSecurityOriginImportText)
                ' Necessary data for row in import
                oDataRow = oDataSetMain.Tables("ComboAcc").NewRow
                ' Row identifier
                oDataRow(stColID) = iCycle
                ' Main
                If oTSI.stSecurity <> String.Empty Then
                    If oTSI.stISIN <> String.Empty Then
                        oDataRow(stColSecurity) = oTSI.stISIN + SpaceEx(2) + oTSI.stSecurity
                    Else
                        oDataRow(stColSecurity) = oTSI.stSecurity
                    End If
                Else
                    oDataRow(stColSecurity) = oTSI.stISIN
                End If
                ' Type strings are matched ignoring case, so "BUY" and "buy" both give TSKind.Buy.
                ' Any other text gives TSKind.None, which Ctrl_TSImportRowValid treats as Ignored
                ' for Init and Sell statuses.
                If String.Compare(oTSI.stType, stImportTypeBuy, True) = 0 Then
                    oDataRow(stColType) = TSKind.Buy
                ElseIf String.Compare(oTSI.stType, stImportTypeSell, True) = 0 Then
                    oDataRow(stColType) = TSKind.Sell
                ElseIf String.Compare(oTSI.stType, stImportTypeDividend, True) = 0 Then
                    oDataRow(stColType) = TSKind.Dividend
                Else
                    oDataRow(stColType) = TSKind.None
                End If
                ' Status
                If String.Compare(oTSI.stStatus, stImportStatusSubscription, True) = 0 OrElse String.Compare(oTSI.stStatus, stImportStatusAchatsSurMarche, True) = 0 Then
                    oDataRow(stColStatus) = TSStatus.Init
                ElseIf String.Compare(oTSI.stStatus, stImportStatusTitresEntres, True) = 0 Then
                    oDataRow(stColStatus) = TSStatus.Receipt
                ElseIf String.Compare(oTSI.stStatus, stImportStatusVenteSurMarche, True) = 0 OrElse String.Compare(oTSI.stStatus, stImportStatusVenteTotale, True) = 0 Then
                    oDataRow(stColStatus) = TSStatus.Sell
                ElseIf String.Compare(oTSI.stStatus, stImportStatusRedemption, True) = 0 Then
                    oDataRow(stColStatus) = TSStatus.Redeem
                ElseIf String.Compare(oTSI.stStatus, stImportStatusExpiry, True) = 0 OrElse String.Compare(oTSI.stStatus, stImportStatusDelivry, True) = 0 Then
                    oDataRow(stColStatus) = TSStatus.Delivery
                ElseIf String.Compare(oTSI.stStatus, stImportStatusPartialwithdrawal, True) = 0 Then
                    oDataRow(stColStatus) = TSStatus.Settlement
                ElseIf String.Compare(oTSI.stStatus, stImportStatusWithdrawal, True) = 0 Then
                    oDataRow(stColStatus) = TSStatus.Withdrawal
                ElseIf String.Compare(oTSI.stStatus, stImportStatusDividend, True) = 0 Then
                    oDataRow(stColStatus) = TSStatus.Dividend
                ElseIf String.Compare(oTSI.stStatus, stImportStatusInterests, True) = 0 Then
                    oDataRow(stColStatus) = TSStatus.Interests
                ElseIf String.Compare(oTSI.stStatus, stImportStatusCash, True) = 0 OrElse String.Compare(oTSI.stStatus, stImportStatusTitresSortis, True) = 0 Then
                    oDataRow(stColStatus) = TSStatus.Init
                Else
                    oDataRow(stColStatus) = TSStatus.None
                End If
                ' Status specification for payment
                oTSStatus = CType(oDataRow(stColStatus), TSStatus)
                If String.Compare(oTSI.stPayment, stImportPayment, True) = 0 Then
                    If (oTSStatus = TSStatus.Init AndAlso CInt(oDataRow(stColType)) <> TSKind.Dividend) OrElse
                       oTSStatus = TSStatus.Sell OrElse oTSStatus = TSStatus.Settlement OrElse oTSStatus = TSStatus.Withdrawal Then
                        oDataRow(stColPayment) = TSPayment.NotDone
                    Else
                        oDataRow(stColPayment) = TSPayment.Done
                    End If
                Else
                    oDataRow(stColPayment) = TSPayment.Done
                End If
                ' Other data
                oDataRow(stColDate) = oTSI.dDate
                ' The amount sign follows the raw status word, not the mapped status.
                ' Purchase-like words give a negative amount, so 255 or -255 both become -255.
                ' Sale, redemption, expiry, delivery, interest and withdrawal words give a
                ' positive amount. Cash and outgoing-securities words give zero. Unknown words
                ' leave the amount DBNull, which makes the validator raise an Alert for statuses
                ' that need an amount.
                If String.Compare(oTSI.stStatus, stImportStatusSubscription, True) = 0 OrElse String.Compare(oTSI.stStatus, stImportStatusAchatsSurMarche, True) = 0 OrElse
                   String.Compare(oTSI.stStatus, stImportStatusTitresEntres, True) = 0 OrElse String.Compare(oTSI.stStatus, stImportStatusDividend, True) = 0 OrElse
                   String.Compare(oTSI.stStatus, stImportStatusPartialwithdrawal, True) = 0 Then
                    oDataRow(stColAmount) = -Math.Abs(oTSI.dcAmount) ' We force amount to be negative
                ElseIf String.Compare(oTSI.stStatus, stImportStatusVenteSurMarche, True) = 0 OrElse String.Compare(oTSI.stStatus, stImportStatusVenteTotale, True) = 0 OrElse
                   String.Compare(oTSI.stStatus, stImportStatusRedemption, True) = 0 OrElse String.Compare(oTSI.stStatus, stImportStatusExpiry, True) = 0 OrElse
                   String.Compare(oTSI.stStatus, stImportStatusDelivry, True) = 0 OrElse String.Compare(oTSI.stStatus, stImportStatusInterests, True) = 0 OrElse
                   String.Compare(oTSI.stStatus, stImportStatusWithdrawal, True) = 0 Then
                    oDataRow(stColAmount) = Math.Abs(oTSI.dcAmount)  ' We force amount to be positive
                ElseIf String.Compare(oTSI.stStatus, stImportStatusCash, True) = 0 OrElse String.Compare(oTSI.stStatus, stImportStatusTitresSortis, True) = 0 Then
                    oDataRow(stColAmount) = 0
                End If
                ' Zero quantity, quotation and nominal are left as DBNull rather than stored as 0.
                ' The validator then fails the presence test instead of the greater-than-zero
                ' test; either way the row gets an Alert where that value is needed.
                If oTSI.dcQuantity <> 0 Then
                    oDataRow(stColNb) = Math.Abs(oTSI.dcQuantity)
                End If
                If oTSI.dcQuotation <> 0 Then
                    oDataRow(stColQuo) = Math.Abs(oTSI.dcQuotation)
                End If
                If oTSI.dcNominal <> 0 Then
                    oDataRow(stColNom) = Math.Abs(oTSI.dcNominal)
                End If
                If oTSI.dcAccruedInterests <> 0 Then
                    oDataRow(stColAcc) = oTSI.dcAccruedInterests
                End If
                ' Date.MinValue marks an absent date in the import record, so these columns stay
                ' DBNull and the grid shows blank cells.
                If oTSI.dDateAvailable <> Date.MinValue Then
                    oDataRow(stColExp) = oTSI.dDateAvailable
                End If
                If oTSI.dDateExpiry <> Date.MinValue Then
                    oDataRow(stColOri) = oTSI.dDateExpiry
                End If
                ' With no receipt date in the file, the transaction date is used for the delivery,
                ' buy, sell, receipt, redeem, settlement and withdrawal statuses. Dividend-type
                ' Init rows, interests and dividends keep a blank receipt date.
                If oTSI.dDateReceipt <> Date.MinValue Then
                    oDataRow(stColRec) = oTSI.dDateReceipt
                ElseIf oTSStatus = TSStatus.Delivery OrElse
                    (oTSStatus = TSStatus.Init AndAlso CInt(oDataRow(stColType)) <> TSKind.Dividend) OrElse
                    oTSStatus = TSStatus.Sell OrElse oTSStatus = TSStatus.Receipt OrElse oTSStatus = TSStatus.Redeem OrElse
                    oTSStatus = TSStatus.Settlement OrElse oTSStatus = TSStatus.Withdrawal Then
                    oDataRow(stColRec) = oTSI.dDate
                End If
                oDataRow(stColPerfo) = oTSI.bSellOption
                If oTSI.stNote <> String.Empty Then
                    oDataRow(stColNote) = oTSI.stNote
                End If
                If oTSI.stIdImport <> String.Empty Then
                    oDataRow(stColIdImport) = oTSI.stIdImport
                End If
                ' Specific data, we have to get the changed from the security plug-in
                oSecurity = Get_SecurityFromISINOrName(oTreeView, oTSI.stISIN, oTSI.stSecurity)
                If oSecurity.iIdSecurity > 0 Then
                    oDataRow(stColIdSecurity) = oSecurity.iIdSecurity
                    oDataRow(stColNbDecimalMaxSecurity) = oSecurity.iDecimalMaxSecurity
                    oDataRow(stColNbDecimalMaxPrice) = oSecurity.iDecimalMaxPrice
                    oDataRow(stColNbDecimalDisplayPrice) = oSecurity.iDecimalDisplayPrice
                    oDataRow(stColNbDecimalMaxCalcul) = sAccountData.iNbDecimalMax
                    oDataRow(stColOData) = oSecurity
                Else
                    ' Data by default, we set a low number of decimal properties (cf. NbDecimal of securities)
                    oDataRow(stColNbDecimalMaxSecurity) = 4
                    oDataRow(stColNbDecimalMaxPrice) = 3
                    oDataRow(stColNbDecimalDisplayPrice) = 2
                    oDataRow(stColNbDecimalMaxCalcul) = 2
                End If
                ' Test if the row is valid for this import
                oTSIStatus = Ctrl_TSImportRowValid(oDataRow)
                oDataRow(stColStatusImport) = CInt(oTSIStatus)
                If oTSIStatus = TSIStatus.Ok Then
                    iRow += 1
                    oDataRow(stColImport) = True
                Else
                    oDataRow(stColImport) = False
                End If
                ' Add the row
                oDataSetMain.Tables("ComboAcc").Rows.Add(oDataRow)
            Next
            ' Sorted table
            If oDataSetMain.Tables("SortedData") Is Nothing Then
                dtImportSQL = oDataSetMain.Tables("ComboAcc").Clone
                dtImportSQL.TableName = "SortedData"
                oDataSetMain.Tables.Add(dtImportSQL)
            Else
                oDataSetMain.Tables("SortedData").Clear()
            End If
            ' Select data ordered
            drTSI = oDataSetMain.Tables("ComboAcc").Select("", stSortSecurity)
            stName = String.Empty
            For iCount = 0 To drTSI.Length - 1
                If stName <> drTSI(iCount)(stColSecurity).ToString Then
                    stName = drTSI(iCount)(stColSecurity).ToString
                End If
                oDataSetMain.Tables("SortedData").ImportRow(drTSI(iCount))
            Next
            ' Fill data in ids
            stFilter = stStructureAll + "," + stColPayment + "," + stColExp + "," + stColRec + "," + stColImport + "," + stColNbDecimalMaxCalcul + "," +
                stColNbDecimalMaxPrice + "," + stColNbDecimalMaxSecurity + "," + stColNbDecimalDisplayPrice + "," + stColID + "," + stColStatusImport
            LoadTableBddInTableDts(stDtsIds, stFilter, oConnection, oDataSetMain, Nothing)
            ' Detail the name of security to display it in a comprehensive manner
            For Each drImport In oDataSetMain.Tables(stDtsIds).Rows
                If drImport(stColISIN) IsNot DBNull.Value Then
                    drImport(stColName) = drImport(stColISIN).ToString + SpaceEx(2) + drImport(stColSecurity).ToString
                Else
                    drImport(stColName) = SpaceEx(27) + drImport(stColSecurity).ToString
                End If
            Next
            ' Fill security combo
            DGV_TSOImport_id_s.DataSource = oDataSetMain.Tables(stDtsIds)
            DGV_TSOImport_id_s.DisplayMember = stColName
            DGV_TSOImport_id_s.ValueMember = stColIdSecurity
            DGV_TSOImport_id_s.DropDownWidth = Get_ComboWidthFromColumn(stDtsIds, stColName)
            ' Add key with payment states
            If oDataSetMain.Tables("Key") IsNot Nothing Then
                oDataSetMain.Tables.Remove("Key")
            End If
            oDataSetMain.Tables.Add("Key")
            oDataSetMain.Tables("Key").Columns.Add(stColKey, GetType(String))
            oDataSetMain.Tables("Key").Columns.Add(stColSecurity, GetType(String))
            ' Fill a table with 2 properties
            oDataSetMain.Tables("Key").Rows.Add({CInt(TSPayment.Done).ToString, oRM.GetString("stConciliationCompteDetail")})
            oDataSetMain.Tables("Key").Rows.Add({CInt(TSPayment.NotDone).ToString, oRM.GetString("stConciliationBanqueDetail")})
            ' Fill in the combo the table with properties
            oDataSetMain.Tables("Key").AcceptChanges()
            DGV_TSOImport_f_dp.DataSource = oDataSetMain.Tables("Key")
            DGV_TSOImport_f_dp.DisplayMember = stColSecurity
            DGV_TSOImport_f_dp.ValueMember = stColKey
            DGV_TSOImport_f_dp.DropDownWidth = Get_ComboWidthFromColumn("Key", stColSecurity)
            ' Add key with Up/down
            If oDataSetMain.Tables("KeyImport") IsNot Nothing Then
                oDataSetMain.Tables.Remove("KeyImport")
            End If
            oDataSetMain.Tables.Add("KeyImport")
            oDataSetMain.Tables("KeyImport").Columns.Add(stColKeyImport, GetType(Boolean))
            oDataSetMain.Tables("KeyImport").Columns.Add(stColSecurity, GetType(String))
            ' Fill a table with 2 load type
            oDataSetMain.Tables("KeyImport").Rows.Add({False, oRM.GetString("stISOExport")})
            oDataSetMain.Tables("KeyImport").Rows.Add({True, oRM.GetString("stISOImport")})
            ' Fill in the combo the table with properties
            oDataSetMain.Tables("KeyImport").AcceptChanges()
            DGV_TSOImport_f_iso.DataSource = oDataSetMain.Tables("KeyImport")
            DGV_TSOImport_f_iso.DisplayMember = stColSecurity
            DGV_TSOImport_f_iso.ValueMember = stColKeyImport
            DGV_TSOImport_f_iso.DropDownWidth = Get_ComboWidthFromColumn("KeyImport", stColSecurity)
            ' Info import
            TSL_TSOImport_NbTS.Text = String.Format(oRM.GetString("stImportDetailNb"), oListTSImport.Count, iRow)
            ' Number of decimal memorized for a account and a security
            sAccountData.iNbDecimalMax = 2
            sAccountData.iNbDecimalDisplay = 2
            ' Load data in grid view
            DGV_TSOImport.RowCount = 0
            DGV_TSOImport.RowCount = oDataSetMain.Tables("SortedData").Rows.Count
            If DGV_TSOImport.FirstDisplayedCell IsNot Nothing Then
                DGV_TSOImport.FirstDisplayedCell.Selected = False
            End If
            ' Add info for unknown securities import
            If iNbEngIgnored > 0 Then
                TSL_TSOImport_NbTSIgnored.Text = oRM.GetString("stImportEngIgnored") + SpaceEx(1) + CStr(iNbEngIgnored)
            Else
                TSL_TSOImport_NbTSIgnored.Visible = False
            End If
            ' Be sure that the associate form is disabled till the end of this form
            oF_TSOMLinked.Tool_TSO.Enabled = False
            ' Keep the original size
            Me.Size = New Size(iWidthMaster, iHeightMaster)
            ' Focus on the button cancel
            Cancel.Select()
            ' Display the form
            Show()
        Catch eX As Exception
            ' Global way to close an import
            Set_StatusImport(False, ImportType.Transaction, oConnection)
            oMsg.ShowDialog(eX.Message + Environment.NewLine + eX.StackTrace,
                            stApplicationName,
                            MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' ----------------------------------------------------------------
    ''' <summary>
    ''' Add Handler of the form (usually before Show())
    ''' </summary>
    ''' ----------------------------------------------------------------
    Private Sub Me_AddHandler()
        Try
            If Not Created Then
                AddHandler Me.Load, AddressOf Me_Load
                AddHandler Me.FormClosing, AddressOf Me_FormClosing
                AddHandler Me.FormClosed, AddressOf Me_FormClosed
                ' Button
                AddHandler OK.Click, AddressOf Me_BtnClick_Ok
                AddHandler Cancel.Click, AddressOf Me_BtnClick_Cancel
                ' These four grid events make up the virtual-mode cycle: values are read from
                ' "SortedData" on demand, edits are pushed back into both tables, and formatting
                ' and tooltips are added per cell.
                AddHandler DGV_TSOImport.CellValueNeeded, AddressOf Me_DGVTSO_CellValueNeeded
                AddHandler DGV_TSOImport.CellValuePushed, AddressOf Me_DGVTSO_CellValuePushed
                AddHandler DGV_TSOImport.CellFormatting, AddressOf Me_DGVTSO_CellFormatting
                AddHandler DGV_TSOImport.CellToolTipTextNeeded, AddressOf Me_DGVTSO_CellToolTipTextNeeded
                AddHandler DGV_TSOImport.CellMouseUp, AddressOf Me_DGVTSO_CellMouseUp
                AddHandler DGV_TSOImport.CellClick, AddressOf Me_DGVTSO_CellClick
                AddHandler CB_Account.SelectedIndexChanged, AddressOf Me_CB_AccountSelectedIndexChanged
                AddHandler Btn_TSOImport_NoCheck.Click, AddressOf Me_BtnClick_SelectNone
                AddHandler Btn_TSOImport_AllCheck.Click, AddressOf Me_BtnClick_SelectAll
            End If
        Catch eX As Exception
            oMsg.ShowDialog(eX.Message + Environment.NewLine + eX.StackTrace,
                            stApplicationName,
                            MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' ----------------------------------------------------------------
    ''' <summary>
    ''' Set language of form
    ''' </summary>
    ''' <param name="oF_TSOImportLinked">The form</param>
    ''' <returns>True if ok</returns>
    ''' ----------------------------------------------------------------
    Private Function Me_SetObject(ByVal oF_TSOImportLinked As F_TSOImport) As Boolean
        Try
            With oF_TSOImportLinked
                .Text = oRM.GetString("stImportTSODetail")
                .OK.Text = stCharCap + oRM.GetString("stBtnConfirm")
                .Cancel.Text = stCharCap + oRM.GetString("stBtnCancel")
                .L_Account.Text = oRM.GetString("stAccounting")
                .TSL_TSOImport_List.Text = oRM.GetString("stList")
                .Btn_TSOImport_AllCheck.Text = oRM.GetString("stSelectAll")
                .Btn_TSOImport_NoCheck.Text = oRM.GetString("stDeselectAll")
                .DGV_TSOImport_Status.HeaderText = String.Empty
                .DGV_TSOImport_Status.ToolTipText = oRM.GetString("stToolTipISelectColumn")
                .DGV_TSOImport_f_n.HeaderText = String.Empty
                .DGV_TSOImport_f_n.ToolTipText = oRM.GetString("stToolTipNoteHolderImport")
                .DGV_TSOImport_id_s.HeaderText = oRM.GetString("stSecurity")
                .DGV_TSOImport_f_d.HeaderText = oRM.GetString("stDate")
                .DGV_TSOImport_f_k.HeaderText = oRM.GetString("stType")
                .DGV_TSOImport_f_s.HeaderText = oRM.GetString("stStatus")
                .DGV_TSOImport_f_dp.HeaderText = oRM.GetString("stColImportload")
                .DGV_TSOImport_d.HeaderText = oRM.GetString("stDetail")
                .DGV_TSOImport_f_nb.HeaderText = oRM.GetString("stNb")
                .DGV_TSOImport_f_vp.HeaderText = oRM.GetString("stQuotation")
                .DGV_TSOImport_f_va.HeaderText = oRM.GetString("stAmount")
                .DGV_TSOImport_f_o.HeaderText = oRM.GetString("stNom")
                .DGV_TSOImport_f_ai.HeaderText = oRM.GetString("stAcc")
                .DGV_TSOImport_d_a.HeaderText = oRM.GetString("stExp")
                .DGV_TSOImport_d_e.HeaderText = oRM.GetString("stPerf")
                .DGV_TSOImport_d_r.HeaderText = oRM.GetString("stRec")
                .DGV_TSOImport_f_iso.HeaderText = oRM.GetString("stDefaultDirection")
                .DGV_TSOImport_i.HeaderText = oRM.GetString("stId")
                .CB_TSExistDelete.Text = oRM.GetString("stImportTSExistDelete")
            End With
            Return True
        Catch eX As System.Exception
            Return False
        End Try
    End Function

    ''' ----------------------------------------------------------------
    ''' <summary>
    ''' Initialization the form
    ''' </summary>
    ''' <param name="oF_TSOImportLinked">An instance of the form</param>
    ''' ----------------------------------------------------------------
    Private Function Me_DisposeObject(ByVal oF_TSOImportLinked As F_TSOImport) As Boolean
        Try
            With oF_TSOImportLinked
                .SetStyle(ControlStyles.AllPaintingInWmPaint, True)
                .Icon = oIconLogoGesFine
                .Font = oFontMain
                ' location, size, zorder controls
                Set_ScalePanel(oF_TSOImportLinked,
                               .Controls, Nothing)
                Set_ScaleDGVColumns(oF_TSOImportLinked, .DGV_TSOImport)
                Set_ScaleVariableForm(oF_TSOImportLinked, 1100, 620, iWidthMaster, iHeightMaster)
                ' Fonts, images, forecolor, etc.
                .CB_Account.Font = New Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))
                .TSL_TSOImport_NbTS.Font = New Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))
                .TSL_TSOImport_NbTSIgnored.Font = New Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))
                .Btn_TSOImport_AllCheck.Image = oIcon.ImageList_generic.Images(stIconCheckedPagebackground)
                .Btn_TSOImport_NoCheck.Image = oIcon.ImageList_generic.Images(stIconUncheckedPagebackground)
                .L_Account.ForeColor = GesFineColor.ColorTextControl
                .TSL_TSOImport_List.ForeColor = GesFineColor.ColorTextControl
                .TSL_TSOImport_NbTSIgnored.ForeColor = GesFineColor.ColorTextAlert
                ' Makes the grid read-only as a whole. The grid handlers then open only the import
                ' checkbox and the combo cells row by row, through ReadOnly on single cells.
                Presentation_DGVReadOnly(.DGV_TSOImport)
                .DGV_TSOImport_id_s.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                .DGV_TSOImport_f_d.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                .DGV_TSOImport_f_k.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                .DGV_TSOImport_f_s.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                .DGV_TSOImport_f_dp.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                ' Numeric columns are right-aligned and text columns left-aligned, so the header
                ' alignment matches the cells below it.
                .DGV_TSOImport_f_nb.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
                .DGV_TSOImport_f_vp.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
                .DGV_TSOImport_f_va.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
                .DGV_TSOImport_f_o.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
                .DGV_TSOImport_f_ai.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
                .DGV_TSOImport_f_iso.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                .DGV_TSOImport_id_s.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
                .DGV_TSOImport_f_d.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
                .DGV_TSOImport_f_k.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
                .DGV_TSOImport_f_s.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
                .DGV_TSOImport_f_dp.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
                .DGV_TSOImport_f_nb.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                .DGV_TSOImport_f_vp.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                .DGV_TSOImport_f_va.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                .DGV_TSOImport_f_o.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                .DGV_TSOImport_f_ai.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                .DGV_TSOImport_f_iso.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
                Return True
            End With
        Catch eX As System.Exception
            Return False
        End Try
    End Function

    ' Private sub form

    ''' ------------------------------------------------------------------------
    ''' <summary>
    ''' Determine the size of the form at load
    ''' </summary>
    ''' <param name="sender">Form</param>
    ''' <param name="e">Empty</param>
    ''' ------------------------------------------------------------------------
    Private Sub Me_Load(sender As Object, e As EventArgs)
        Try
            ' Use the calculated size (dpi) for minimal size
            Me.MinimumSize = New Size(iWidthMaster, iHeightMaster)
            ' HelpProvider
            Me.HelpProvider.HelpNamespace = GetXml_KeyString(XmlDocReference, stXmlNodeHelp, String.Empty)
            ' Plug-in functions
            Run_SubStaticFromPlugin(System.IO.Path.Combine(My.Application.Info.DirectoryPath,
                                                           stSysFolderAdd),
                                    stSysFileFunctionExternal,
                                    "Add_MainSecurityTS_SecuritySendDataBackground",
                                    True)
        Catch eX As Exception
            oMsg.ShowDialog(eX.Message + Environment.NewLine + eX.StackTrace,
                            stApplicationName,
                            MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' ------------------------------------------------------------------------
    ''' <summary>
    ''' Do an action before leaving the form - Save positions the form has been closed, etc. 
    ''' </summary>
    ''' <param name="sender">Form</param>
    ''' <param name="e">Form closing</param>
    ''' ------------------------------------------------------------------------
    Private Sub Me_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs)
        ' Save position form before to leave
        CloseFormTopMost(sender, oHandleParent, True)
    End Sub

    ''' ------------------------------------------------------------------------
    ''' <summary>
    ''' Do an action before leaving the form - Save positions the form has been closed, etc. 
    ''' </summary>
    ''' <param name="sender">Form</param>
    ''' <param name="e">Form closed</param>
    ''' ------------------------------------------------------------------------
    Private Sub Me_FormClosed(sender As Object, e As System.Windows.Forms.FormClosedEventArgs)
        Try
            ' Save position form before to leave
            CloseFormTopMost(sender, oHandleParent, False)
            ' Be sure that is now enable
            oF_TSOMLinked.Tool_TSO.Enabled = True
            ' Remove table with data temporary
            If oDataSetMain IsNot Nothing Then
                If oDataSetMain.Tables("DtsMain") IsNot Nothing Then
                    oDataSetMain.Tables.Remove("DtsMain")
                End If
                If oDataSetMain.Tables("ComboAcc") IsNot Nothing Then
                    oDataSetMain.Tables.Remove("ComboAcc")
                End If
                If oDataSetMain.Tables("SortedData") IsNot Nothing Then
                    oDataSetMain.Tables.Remove("SortedData")
                End If
                If oDataSetMain.Tables("SortedDataTemp") IsNot Nothing Then
                    oDataSetMain.Tables.Remove("SortedDataTemp")
                End If
                If oDataSetMain.Tables("Key") IsNot Nothing Then
                    oDataSetMain.Tables.Remove("Key")
                End If
                If oDataSetMain.Tables("KeyImport") IsNot Nothing Then
                    oDataSetMain.Tables.Remove("KeyImport")
                End If
            End If
            ' Clears the import status on each close. Combined with the reset in Open's Catch, the
            ' status is cleared whether the form was shown or not.
            Set_StatusImport(False, ImportType.Transaction, oConnection)
        Catch eX As System.Exception
            oMsg.ShowDialog(eX.Message + Environment.NewLine + eX.StackTrace,
                            stApplicationName,
                            MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' ------------------------------------------------------------------------
    ''' <summary>
    ''' Button OK click
    ''' </summary>
    ''' <param name="sender">OK</param>
    ''' <param name="e">Click</param>
    ''' ------------------------------------------------------------------------
    Private Sub Me_BtnClick_Ok(ByVal sender As Object, ByVal e As EventArgs)
        Dim oDR() As DataRow
        Dim bPaymentCheckCoherent As Boolean
        Dim oTSIPayment As BddMod.TSPayment
        Dim oDataRow As DataRow
        Dim oTSIKind As BddMod.TSKind
        Dim oTSIStatus As BddMod.TSStatus
        Dim bTransactionOk As Boolean
        Dim oTreeView As TreeView
        Dim oListSS() As BddMod.SecurityStock
        Dim stIList As String
        Dim stRequest As String
        Dim stText As String
        Dim iNb As Integer
        Dim bPushNoteList As Boolean
        Dim bSQLOk As Boolean
        Dim dcNb As Decimal
        Dim iCycleReal As Integer
        Dim iTypeBdd As Integer
        Dim iIdHolder As Integer
        Dim iIdAccount As Integer
        Dim iCycle As Integer
        Dim iCycleProgress As Integer
        Dim eData As GesFineClass.EncryptData
        Dim oTSO As BddMod.TransactionSecurityOrigin
        Dim stISIN As String
        Dim sbFileLoad As System.Text.StringBuilder
        Dim stBdfTSO As String
        Dim stSQLDelete As String
        Try
            ' Only rows whose import flag is True are taken, in security order. If none are
            ' checked, the click does nothing.
            oDR = oDataSetMain.Tables("SortedData").Select(stColImport + "=" + Boolean.TrueString, stSortSecurity)
            If oDR.Length > 0 Then
                ' No account selected
                If sAccountData.iIdAccount <= 0 Then
                    oMsg.ShowDialog(oRM.GetString("stImportAccountMissing"),
                                    oRM.GetString("stApplicationError"),
                                    MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                Else
                    Run_SubStaticFromPlugin(System.IO.Path.Combine(My.Application.Info.DirectoryPath,
                                                   stSysFolderAdd),
                                stSysFileFunctionExternal,
                                "Add_MainSecurityTS_DataColumnsImportTSO",
                                oRM.GetString("stIRPFilesLoad"), True)
                    ' Verify if same payment status for the whole import, if not prohibited
                    oTSIPayment = Get_TSOPaymentDefault(sAccountData.iIdAccount.ToString, 0)
                    bPaymentCheckCoherent = True
                    For Each oDataRow In oDR
                        oTSIStatus = CType(oDataRow(stColStatus), TSStatus)
                        oTSIKind = CType(oDataRow(stColType), TSKind)
                        ' We have to get the first payment and check if other payment are in the same status
                        If oTSIStatus <> TSStatus.Delivery AndAlso oTSIStatus <> TSStatus.SubRedeem Then
                            If oTSIPayment = TSPayment.None Then
                                oTSIPayment = CType(oDataRow(stColPayment), TSPayment)
                            ElseIf oTSIPayment <> CType(oDataRow(stColPayment), TSPayment) Then
                                bPaymentCheckCoherent = False
                                Exit For
                            End If
                        End If
                    Next
                    If Not bPaymentCheckCoherent Then
                        oMsg.ShowDialog(oRM.GetString("stImportTSOPaymentIncoherent"),
                                        oRM.GetString("stApplicationError"),
                                        MessageBoxButtons.OK, MessageBoxIcon.Hand)
                    Else
                        oTreeView = CType(Get_Plugin(stPlgCodeIdSymbol, True).ReturnControlOfItems, TreeView)
                        ' Test if current data of securities exists for the holder associated
                        oListSS = {}
                        stIList = String.Empty
                        bTransactionOk = True
                        ' Only when the delete option is checked does it look for securities of
                        ' this import that already have transactions for the account, so the user
                        ' can decide to delete them.
                        If CB_TSExistDelete.Checked Then
                            ' Builds a filter on stColIdSecurity from the checked rows, used to
                            ' find which securities already have transactions for the account.
                            stRequest = Get_SQLWhereFromDataRow(stColIdSecurity, oDR, False)
                            ' From treeview
                            oListSS = Ctrl_IfExistTSToCurrentHolder(oTreeView, stRequest, sAccountData.iIdAccount)
                            ' You have existing transactions, do you want to delete them before import data from file?
                            If oListSS.Length > 0 Then
                                stText = String.Empty
                                ' Builds two parallel lists from the found securities, ids for the
                                ' SQL and names in upper case for the message, each joined with
                                ' stSepAccList.
                                For iNb = 0 To oListSS.Length - 1
                                    If iNb = 0 Then
                                        stIList = oListSS(iNb).iIdSecurity.ToString
                                        stText = oListSS(iNb).stName.ToUpper
                                    Else
                                        stIList += stSepAccList + oListSS(iNb).iIdSecurity.ToString
                                        stText += stSepAccList + SpaceEx(1) + oListSS(iNb).stName.ToUpper
                                    End If
                                Next
                                ' Answering No cancels the whole import. The form stays open and
                                ' the add-on library only gets the background refresh call.
                                If oMsg.ShowDialog(String.Format(oRM.GetString("stImportTSONeedDelete"), sAccountData.stNameDecrypted.ToUpper, stText) + Environment.NewLine + Environment.NewLine +
                                                   oRM.GetString("stImportTSONeedDeleteBefore"),
                                                   oRM.GetString("stApplicationError"),
                                                   MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation) = System.Windows.Forms.DialogResult.No Then
                                    bTransactionOk = False
                                End If
                            End If
                        End If
                        '--------------
                        ' Final action
                        '--------------
                        If bTransactionOk = False Then
                            Run_SubStaticFromPlugin(System.IO.Path.Combine(My.Application.Info.DirectoryPath,
                                                           stSysFolderAdd),
                                        stSysFileFunctionExternal,
                                        "Add_MainSecurityTS_SecuritySendDataBackground",
                                        True)
                        Else
                            ' Hides the form and pumps messages so it disappears before the long
                            ' write starts.
                            Me.Visible = False
                            ' to be sure Visible false has to be correctly set
                            Application.DoEvents()
                            ' Deletes only rows for this account, for the securities found above
                            ' and with the statuses listed in the statement, and only if the user
                            ' accepted when asked.
                            If CB_TSExistDelete.Checked AndAlso oListSS.Length > 0 Then
                                stSQLDelete = "DELETE FROM " + stTableBddTSProfitDetail + stWhere + stColIdHolder + "=" & sAccountData.iIdAccount &
                                    stConcatWhere + stColIdSecurity + " IN (" & stIList &
                                    ")" + stConcatWhere + stColStatus + " IN (" & TSStatus.Buy & stSepAccList & TSStatus.SubRedeem & stSepAccList &
                                    TSStatus.PartOrDividend & stSepAccList & TSStatus.Water & ")" + stEndDeclare
                                ExecuteSQLNonQuery(stSQLDelete, oConnection, True, True, True, Nothing, String.Empty)
                            End If
                            ' Init counter
                            iCycle = oDR.Length
                            ' Init in progress bar
                            Run_SubStaticFromPlugin(System.IO.Path.Combine(My.Application.Info.DirectoryPath,
                                                           stSysFolderAdd),
                                        stSysFileFunctionExternal,
                                        "Add_MainSecurityTS_SecurityInitProgressBar",
                                        1, 0, iCycle, oRM.GetString("stIRPFilesLoad"), True, oRM.GetString("stInfoRuleGeneral"), True)
                            ' Init the security receipt note list table
                            sbFileLoad = New System.Text.StringBuilder
                            stBdfTSO = String.Empty
                            iCycleReal = 0
                            iCycleProgress = 0
                            bSQLOk = True
                            dcNb = 0
                            stISIN = String.Empty
                            ' The holder id comes straight from the combo's selected value. It is
                            ' written into every row and also keys the note encryption.
                            iIdHolder = CInt(CB_Account.SelectedValue)
                            eData = New GesFineClass.EncryptData(Get_StringId(0, Int32.MaxValue), Get_StringId(iIdHolder, Int32.MaxValue))
                            For iNb = 0 To oDR.Length - 1
                                ' The running quantity dcNb is reset whenever the security text
                                ' changes. It therefore accumulates over one run of adjacent rows
                                ' of the same security, which depends on the sort by
                                ' stSortSecurity keeping them together.
                                If oDR(iNb)(stColSecurity).ToString <> stISIN Then
                                    stISIN = oDR(iNb)(stColSecurity).ToString
                                    dcNb = 0
                                End If
                                ' Non-empty notes are encrypted in place in the selected rows
                                ' before the record is built from the row, so the SQL carries only
                                ' encrypted note text.
                                If oDR(iNb)(stColNote) IsNot DBNull.Value AndAlso oDR(iNb)(stColNote).ToString <> String.Empty Then
                                    oDR(iNb)(stColNote) = eData.EncryptData(oDR(iNb)(stColNote).ToString)
                                End If
                                oDR(iNb)(stColIdHolder) = iIdHolder
                                oTSO = Get_TSOStructureFromDataRow(oDR(iNb))
                                ' dcNb is passed in with the row and then serves as the quantity
                                ' for a Delivery with no quantity of its own. For example, two
                                ' buys of 10 and 5 followed by a delivery with quantity 0 may give
                                ' that delivery the running total.
                                Get_TSOCalculValueCumul(oTSO.dDate,
                                                        False,
                                                        oDR(iNb),
                                                        dcNb,
                                                        0, 0, 0, Nothing, 1, 1)
                                If oTSO.oStatus = TSStatus.Delivery AndAlso oTSO.dcNb = 0 Then
                                    oTSO.dcNb = dcNb
                                End If
                                sbFileLoad.Append(Add_SecurityTransactionOrigin(oTSO, False))
                                sbFileLoad.AppendLine()
                                ' Load a file in the database every xx blocks
                                iCycleReal += 1
                                ' Sends the gathered statements every time the counter passes 200,
                                ' so each full batch holds 201 rows. For 450 rows, batches of 201
                                ' and 201 go out inside the loop and the last 48 go out after it.
                                ' A failed batch clears bSQLOk, but the next batches are still
                                ' sent.
                                If iCycleReal > 200 Then
                                    stBdfTSO = sbFileLoad.ToString
                                    If Not ExecuteSQLNonQuery(stBdfTSO,
                                                              oConnection,
                                                              True, True, False, Nothing, String.Empty) Then
                                        bSQLOk = False
                                    End If
                                    iCycleReal = 0
                                    stBdfTSO = String.Empty
                                    sbFileLoad = New System.Text.StringBuilder
                                End If
                                ' Display the progress bar - upper top window
                                Run_SubStaticFromPlugin(System.IO.Path.Combine(My.Application.Info.DirectoryPath,
                                                               stSysFolderAdd),
                                            stSysFileFunctionExternal,
                                            "Add_MainSecurityTS_SecurityInitProgressBar",
                                            1, iCycleProgress + 1, iCycle, oRM.GetString("stIRPFilesLoad"), False, String.Empty, True)
                                iCycleProgress += 1
                            Next
                            ' Transitory TSO load in database
                            If iCycleReal > 0 Then
                                stBdfTSO = sbFileLoad.ToString
                                If Not ExecuteSQLNonQuery(stBdfTSO,
                                                          oConnection,
                                                          True, True, False, Nothing, String.Empty) Then
                                    bSQLOk = False
                                End If
                            End If
                            ' ImportTSOMsg gets the number of rows sent, or -2 when any batch
                            ' failed.
                            If bSQLOk = False Then iCycle = -2
                            ' Display the result of the import
                            ImportTSOMsg(iCycle)
                            ' Refresh all tables
                            Application.DoEvents()
                            '-----------------
                            ' SecurityTSBuild
                            '-----------------
                            iTypeBdd = GetXml_KeyInteger(XmlDocReference, stXmlAppImportLoadTypeFull, String.Empty)
                            ' Get the account for the stock of the held properties totals / shares
                            iIdAccount = CInt(Run_FunctionStaticFromPlugin(System.IO.Path.Combine(System.IO.Path.Combine(My.Application.Info.DirectoryPath, stSysFolderPlg), stPlgDirNameSecurityTS),
                                                                           stPlgNameDllSecurityTS, "Get_MainSecurityTS_SecurityAccount",
                                                                           Nothing))
                            ' Refresh SQL tables with list of note of holder securities
                            bPushNoteList = CBool(Run_FunctionStaticFromPlugin(System.IO.Path.Combine(System.IO.Path.Combine(My.Application.Info.DirectoryPath, stSysFolderPlg), stPlgDirNameSecurityTS),
                                                                               stPlgNameDllSecurityTS, "Get_MainSecurityTS_PushNoteList",
                                                                               Nothing))
                            Get_TSO_NoteList(bPushNoteList, iIdAccount)
                            ' Updates securities stock
                            SecurityTSBuild(iTypeBdd, iIdAccount,
                                            stDtsStock, stDtsStockDeep, Date.Today.AddDays(1).AddMinutes(-1),
                                            True, False, True,
                                            Nothing, True, Nothing, True)
                            ' Refresh table of the stock
                            Update_PluginTables(stPlgCodeIdTotal, False, MultiOrSingleMode.Multi)
                            ' Flush securities changed on the screen
                            Update_PluginData(RefreshType.FromDataBase, String.Empty)
                            ' Reset status
                            Set_StatusImport(False, ImportType.Transaction, oConnection)
                            ' Close
                            Close()
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            ' On error the form closes first, then the progress bar is forced to 100 of 100 so it
            ' does not stay half full, and the background refresh is sent before the error is
            ' shown.
            Close()
            ' The end of the progress bar
            Run_SubStaticFromPlugin(System.IO.Path.Combine(My.Application.Info.DirectoryPath,
                                           stSysFolderAdd),
                        stSysFileFunctionExternal,
                        "Add_MainSecurityTS_SecurityInitProgressBar",
                        1, 100, 100, String.Empty, True, String.Empty, True)
            Run_SubStaticFromPlugin(System.IO.Path.Combine(My.Application.Info.DirectoryPath,
                                           stSysFolderAdd),
                        stSysFileFunctionExternal,
                        "Add_MainSecurityTS_SecuritySendDataBackground",
                        True)
            oMsg.ShowDialog(ex.Message + Environment.NewLine + ex.StackTrace,
                            stApplicationName,
                            MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' ------------------------------------------------------------------------
    ''' <summary>
    ''' Button cancel is clicked
    ''' </summary>
    ''' <param name="sender">Button</param>
    ''' <param name="e">Empty</param>
    ''' ------------------------------------------------------------------------
    Private Sub Me_BtnClick_Cancel(ByVal sender As Object, ByVal e As EventArgs)
        Try
            ' Close import window
            Me.Close()
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message + Environment.NewLine + ex.StackTrace,
                            stApplicationName,
                            MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' ----------------------------------------------------------------
    ''' <summary>
    ''' The virtual grid needs a cell value
    ''' </summary>
    ''' <param name="sender">DT</param>
    ''' <param name="e">Event</param>
    ''' ----------------------------------------------------------------
    Private Sub Me_DGVTSO_CellValueNeeded(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellValueEventArgs)
        Dim oRow As DataRow
        Dim stSuffix As String
        Try
            If oDataSetMain.Tables("SortedData") IsNot Nothing AndAlso e.RowIndex < oDataSetMain.Tables("SortedData").Rows.Count Then
                oRow = oDataSetMain.Tables("SortedData").Rows(e.RowIndex)
                Select Case e.ColumnIndex
                    Case DGV_TSOImport_i.Index
                        ' The import checkbox can be edited only on Ok rows. Other rows show their
                        ' flag but are locked, so a row that failed validation cannot be checked
                        ' by hand.
                        e.Value = CBool(oRow(stColImport))
                        If CInt(oRow(stColStatusImport)) = TSIStatus.Ok Then
                            DGV_TSOImport.Rows(e.RowIndex).Cells(e.ColumnIndex).ReadOnly = False
                        Else
                            DGV_TSOImport.Rows(e.RowIndex).Cells(e.ColumnIndex).ReadOnly = True
                        End If
                    Case DGV_TSOImport_Status.Index
                        Select Case CInt(oRow(stColStatusImport))
                            Case TSIStatus.Ok
                                e.Value = oIcon.ImageList_flag.Images(stIconOK)
                            Case TSIStatus.Alert
                                e.Value = oIcon.ImageList_flag.Images(stIconWarning)
                            Case TSIStatus.Ko
                                e.Value = oIcon.ImageList_flag.Images(stIconError)
                            Case TSIStatus.Ignored
                                e.Value = oIcon.ImageList_flag.Images(stIconVIFRed)
                        End Select
                    Case DGV_TSOImport_f_n.Index
                        If oRow(stColNote) IsNot DBNull.Value Then
                            e.Value = oIcon.ImageList_item.Images(stIconNote)
                        Else
                            e.Value = oIcon.ImageList_item.Images(stIconNoNote)
                        End If
                    ' Returns the security id as a string, so the combo can match it to its
                    ' ValueMember. Rows without an id leave the cell empty, so the combo shows no
                    ' selection.
                    Case DGV_TSOImport_id_s.Index
                        If oRow(stColIdSecurity) IsNot DBNull.Value Then
                            e.Value = CInt(oRow(stColIdSecurity)).ToString
                        End If
                    Case DGV_TSOImport_f_d.Index
                        If oRow(stColSecurity) IsNot DBNull.Value Then
                            e.Value = oRow(stColSecurity).ToString
                        End If
                    Case DGV_TSOImport_f_k.Index
                        Select Case CInt(oRow(stColType))
                            Case TSKind.Buy
                                e.Value = oRM.GetString("stTSOPrefixCodeKindBuy")
                            Case TSKind.Sell
                                e.Value = oRM.GetString("stTSOPrefixCodeKindSell")
                            Case TSKind.Dividend
                                e.Value = oRM.GetString("stTSOPrefixCodeKindDividend")
                            Case Else
                                e.Value = oRM.GetString("stNone")
                        End Select
                    Case DGV_TSOImport_f_s.Index
                        ' Proper status for display - easier to understand version
                        Select Case CType(oRow(stColStatus), TSStatus)
                            Case TSStatus.Init
                                e.Value = oRM.GetString("stTSOPrefixCodeKindSub")
                            Case TSStatus.Delivery
                                e.Value = oRM.GetString("stTSOPrefixCodeKindDelivery")
                            Case TSStatus.Interests
                                e.Value = oRM.GetString("stTSOPrefixCodeKindInterests")
                            Case TSStatus.Dividend
                                e.Value = oRM.GetString("stTSOPrefixCodeKindWater")
                            Case TSStatus.Sell
                                e.Value = oRM.GetString("stTSOPrefixCodeKindWaterOff")
                            Case TSStatus.Settlement
                                e.Value = oRM.GetString("stTSOPrefixCodeKindPartialwithdrawal")
                            Case TSStatus.Withdrawal
                                e.Value = oRM.GetString("stTSOPrefixCodeKindWithdrawal")
                            Case TSStatus.Receipt
                                e.Value = oRM.GetString("stTSOPrefixCodeKindReceipt")
                            Case TSStatus.Redeem
                                e.Value = oRM.GetString("stTSOPrefixCodeKindRedeem")
                            Case Else
                                e.Value = oRM.GetString("stNone")
                        End Select
                    Case DGV_TSOImport_f_dp.Index
                        e.Value = CInt(oRow(stColPayment)).ToString
                    Case DGV_TSOImport_d.Index
                        ' Deliveries show the date alone; every other status shows the date
                        ' followed by the time.
                        Select Case CType(oRow(stColStatus), TSStatus)
                            Case TSStatus.Delivery
                                e.Value = CDate(oRow(stColDate)).ToShortDateString
                            Case Else
                                e.Value = CDate(oRow(stColDate)).ToShortDateString + SpaceEx(1) + CDate(oRow(stColDate)).ToShortTimeString
                        End Select
                    ' Quantities use the security's maximum decimals. The last argument differs
                    ' for deliveries and dividend-type Init rows compared with the other rows.
                    Case DGV_TSOImport_f_nb.Index
                        If oRow(stColNb) IsNot DBNull.Value Then
                            Select Case CType(oRow(stColStatus), TSStatus)
                                Case TSStatus.Delivery
                                    e.Value = FormatNumber_Transaction(CDec(oRow(stColNb)), CInt(oRow(stColNbDecimalMaxSecurity)), 0, True, False)
                                Case TSStatus.Init
                                    If CInt(oRow(stColType)) = TSKind.Dividend Then
                                        e.Value = FormatNumber_Transaction(CDec(oRow(stColNb)), CInt(oRow(stColNbDecimalMaxSecurity)), 0, True, False)
                                    Else
                                        e.Value = FormatNumber_Transaction(CDec(oRow(stColNb)), CInt(oRow(stColNbDecimalMaxSecurity)), 0, True, True)
                                    End If
                                Case Else
                                    e.Value = FormatNumber_Transaction(CDec(oRow(stColNb)), CInt(oRow(stColNbDecimalMaxSecurity)), 0, True, True)
                            End Select
                        End If
                    Case DGV_TSOImport_f_vp.Index
                        If oRow(stColQuo) IsNot DBNull.Value Then
                            Select Case CType(oRow(stColStatus), TSStatus)
                                Case TSStatus.Delivery
                                    e.Value = FormatNumber_Transaction(CDec(oRow(stColQuo)), 15, 0, True, False)
                                Case Else
                                    stSuffix = String.Empty
                                    ' Rows of type Sell get a suffix after the quotation.
                                    ' Deliveries are formatted with up to 15 decimals rather than
                                    ' the security's price decimals.
                                    If CInt(oRow(stColType)) = TSKind.Sell Then
                                        stSuffix = stCharDividendPerSecurityRelateNoSpace
                                    End If
                                    e.Value = FormatNumber_Transaction(CDec(oRow(stColQuo)), CInt(oRow(stColNbDecimalMaxPrice)), CInt(oRow(stColNbDecimalDisplayPrice)), True, False) +
                                              stSuffix
                            End Select
                        End If
                    Case DGV_TSOImport_f_va.Index
                        If oRow(stColAmount) IsNot DBNull.Value Then
                            ' The amount is blank for interests and dividends of non-dividend
                            ' types. For dividend-type rows the value shown is minus quantity
                            ' times quotation, after the stAmountUnknown text. For example, 10
                            ' shares at 1.5 show -15.
                            If CInt(oRow(stColType)) <> TSKind.Dividend Then
                                If CInt(oRow(stColStatus)) <> TSStatus.Interests AndAlso
                                   CInt(oRow(stColStatus)) <> TSStatus.Dividend Then
                                    e.Value = FormatNumber_Transaction(CDec(oRow(stColAmount)), sAccountData.iNbDecimalMax, sAccountData.iNbDecimalDisplay, True, False)
                                End If
                            Else
                                e.Value = oRM.GetString("stAmountUnknown") + SpaceEx(1) + FormatNumber_Transaction(-CDec(oRow(stColNb)) * CDec(oRow(stColQuo)), sAccountData.iNbDecimalMax, sAccountData.iNbDecimalDisplay, True, False)
                            End If
                        End If
                    Case DGV_TSOImport_f_o.Index
                        If oRow(stColNom) IsNot DBNull.Value Then
                            e.Value = FormatNumber_Transaction(CDec(oRow(stColNom)), sAccountData.iNbDecimalMax, sAccountData.iNbDecimalDisplay, True, False)
                        End If
                    Case DGV_TSOImport_f_ai.Index
                        If oRow(stColAcc) IsNot DBNull.Value Then
                            e.Value = FormatNumber_Transaction(CDec(oRow(stColAcc)), sAccountData.iNbDecimalMax, sAccountData.iNbDecimalDisplay, True, False)
                        End If
                    Case DGV_TSOImport_d_a.Index
                        If oRow(stColExp) IsNot DBNull.Value Then
                            e.Value = CDate(oRow(stColExp)).ToShortDateString
                        End If
                    Case DGV_TSOImport_d_e.Index
                        If oRow(stColOri) IsNot DBNull.Value Then
                            e.Value = CDate(oRow(stColOri)).ToShortDateString
                        End If
                    Case DGV_TSOImport_d_r.Index
                        If oRow(stColRec) IsNot DBNull.Value Then
                            e.Value = CDate(oRow(stColRec)).ToShortDateString
                        End If
                    Case DGV_TSOImport_f_iso.Index
                        e.Value = CBool(oRow(stColPerfo))
                    Case DGV_TSOImport_id.Index
                        If oRow(stColID) IsNot DBNull.Value Then
                            e.Value = CInt(oRow(stColID))
                        End If
                End Select
            End If
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message + Environment.NewLine + ex.StackTrace,
                            stApplicationName,
                            MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' ----------------------------------------------------------------
    ''' <summary>
    ''' The virtual grid wants to push a value
    ''' </summary>
    ''' <param name="sender">DT</param>
    ''' <param name="e">Event</param>
    ''' ----------------------------------------------------------------
    Private Sub Me_DGVTSO_CellValuePushed(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellValueEventArgs)
        Dim bIGO As Boolean
        Dim iID As Integer
        Dim [oR] As DataRow
        Dim iIdID As Integer
        Dim oRowUpdate As DataRow
        Dim iPayment As Integer
        Dim bKind As Boolean
        Dim stIdSecurity As String
        Dim oTreeView As TreeView
        Dim stSecurity As String
        Dim oSecurity As BddMod.SecurityStock
        Dim oTSIStatus As BddMod.TSIStatus
        Try
            If e.RowIndex >= 0 Then
                ' Checkbox import
                If e.ColumnIndex = DGV_TSOImport_i.Index Then
                    ' Get the new value
                    bIGO = CBool(e.Value)
                    ' The ID is read from the hidden id column of the edited grid row and then
                    ' found through the primary key in each table.
                    iID = CInt(DGV_TSOImport.Rows(e.RowIndex).Cells(DGV_TSOImport_id.Name).Value)
                    ' We have to find the data row with this ID in the datatable - Data datatable inside the grid view
                    [oR] = oDataSetMain.Tables("SortedData").Rows.Find(iID)
                    If [oR] IsNot Nothing Then
                        ' AcceptChanges after each edit keeps the rows Unchanged, so later reads
                        ' and rebuilds see plain current values.
                        [oR].BeginEdit()
                        [oR](stColImport) = bIGO
                        [oR].EndEdit()
                        [oR].AcceptChanges()
                    End If
                    ' Import table
                    [oR] = oDataSetMain.Tables("ComboAcc").Rows.Find(iID)
                    If [oR] IsNot Nothing Then
                        [oR].BeginEdit()
                        [oR](stColImport) = bIGO
                        [oR].EndEdit()
                        [oR].AcceptChanges()
                    End If
                    ' Flush the number of selected checkbox
                    FlushInfoSelectCheck()
                End If
                ' Payment combobox
                If e.ColumnIndex = DGV_TSOImport_f_dp.Index Then
                    iPayment = CInt(e.Value)
                    iID = CInt(DGV_TSOImport.Rows(e.RowIndex).Cells(DGV_TSOImport_id.Name).Value)
                    ' We have to find the data row with this ID in the datatable - Data datatable inside the grid view
                    [oR] = oDataSetMain.Tables("SortedData").Rows.Find(iID)
                    If [oR] IsNot Nothing Then
                        [oR].BeginEdit()
                        [oR](stColPayment) = iPayment
                        [oR].EndEdit()
                        [oR].AcceptChanges()
                    End If
                    ' Import table
                    [oR] = oDataSetMain.Tables("ComboAcc").Rows.Find(iID)
                    If [oR] IsNot Nothing Then
                        [oR].BeginEdit()
                        [oR](stColPayment) = iPayment
                        [oR].EndEdit()
                        [oR].AcceptChanges()
                    End If
                End If
                ' Kind combobox
                If e.ColumnIndex = DGV_TSOImport_f_iso.Index Then
                    bKind = CBool(e.Value)
                    iID = CInt(DGV_TSOImport.Rows(e.RowIndex).Cells(DGV_TSOImport_id.Name).Value)
                    ' We have to find the data row with this ID in the datatable - Data datatable inside the grid view
                    [oR] = oDataSetMain.Tables("SortedData").Rows.Find(iID)
                    If [oR] IsNot Nothing Then
                        [oR].BeginEdit()
                        [oR](stColPerfo) = bKind
                        [oR].EndEdit()
                        [oR].AcceptChanges()
                    End If
                    ' Import table
                    [oR] = oDataSetMain.Tables("ComboAcc").Rows.Find(iID)
                    If [oR] IsNot Nothing Then
                        [oR].BeginEdit()
                        [oR](stColPerfo) = bKind
                        [oR].EndEdit()
                        [oR].AcceptChanges()
                    End If
                End If
                ' Security combobox
                If e.ColumnIndex = DGV_TSOImport_id_s.Index Then
                    ' bPushInProgress blocks a second run while this one rebuilds the grid, since
                    ' the rebuild can push values again. It is cleared on both the normal and the
                    ' error paths.
                    If bPushInProgress = False Then
                        bPushInProgress = True
                        ' Selected security
                        stIdSecurity = e.Value.ToString
                        iIdID = CInt(DGV_TSOImport.Rows(e.RowIndex).Cells(DGV_TSOImport_id.Name).Value)
                        ' We have to find the data row with this ID in the datatable - Data datatable inside the grid view
                        [oR] = oDataSetMain.Tables("SortedData").Rows.Find(iIdID)
                        If [oR] IsNot Nothing Then
                            ' Get data
                            stSecurity = [oR](stColSecurity).ToString
                            ' Data securities
                            oTreeView = CType(Get_Plugin(stPlgCodeIdSymbol, True).ReturnControlOfItems, TreeView)
                            oSecurity = Get_SecurityData(oTreeView, CInt(stIdSecurity))
                            ' A chosen security applies to every "ComboAcc" row with the same
                            ' security text, not only the edited row. Each of them gets the id and
                            ' decimals, a new validation status and the SecurityStock.
                            For Each oRowUpdate In oDataSetMain.Tables("ComboAcc").Rows
                                ' We have to find all the data rows with this security in the import table
                                If oRowUpdate(stColSecurity).ToString = stSecurity Then
                                    oRowUpdate.BeginEdit()
                                    oRowUpdate(stColIdSecurity) = stIdSecurity
                                    oRowUpdate(stColNbDecimalMaxSecurity) = oSecurity.iDecimalMaxSecurity
                                    oRowUpdate(stColNbDecimalMaxPrice) = oSecurity.iDecimalMaxPrice
                                    oRowUpdate(stColNbDecimalDisplayPrice) = oSecurity.iDecimalDisplayPrice
                                    oTSIStatus = Ctrl_TSImportRowValid(oRowUpdate)
                                    oRowUpdate(stColStatusImport) = CInt(oTSIStatus)
                                    ' Auto select if no error
                                    If oTSIStatus = TSIStatus.Ok Then
                                        oRowUpdate(stColImport) = True
                                    End If
                                    oRowUpdate(stColOData) = oSecurity
                                    oRowUpdate.EndEdit()
                                End If
                            Next
                            ' Refresh lines and keep the cursor on the row
                            Me_DGVTSO_FillData(CInt([oR](stColID)))
                            ' Flush the number of selected checkbox
                            FlushInfoSelectCheck()
                        End If
                        bPushInProgress = False
                    End If
                End If
            End If
        Catch ex As Exception
            bPushInProgress = False
            oMsg.ShowDialog(ex.Message + Environment.NewLine + ex.StackTrace,
                            stApplicationName,
                            MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' ----------------------------------------------------------------
    ''' <summary>
    ''' The datagridview is formatting
    ''' </summary>
    ''' <param name="sender">DT</param>
    ''' <param name="e">Event</param>
    ''' ----------------------------------------------------------------
    Private Sub Me_DGVTSO_CellFormatting(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellFormattingEventArgs)
        Dim [oR] As DataRow
        Dim oTSIStatus As BddMod.TSStatus
        Dim bNegative As Boolean
        Dim iComboPayment As DataGridViewComboBoxCell
        Dim iComboType As DataGridViewComboBoxCell
        Try
            ' nop cell update
            If bGlobalInProgress = False Then
                If e.ColumnIndex = DGV_TSOImport_f_va.Index OrElse e.ColumnIndex = DGV_TSOImport_d.Index OrElse e.ColumnIndex = DGV_TSOImport_f_nb.Index OrElse
                    e.ColumnIndex = DGV_TSOImport_f_iso.Index OrElse e.ColumnIndex = DGV_TSOImport_f_dp.Index Then
                    If oDataSetMain.Tables("SortedData") IsNot Nothing AndAlso e.RowIndex < oDataSetMain.Tables("SortedData").Rows.Count Then
                        [oR] = oDataSetMain.Tables("SortedData").Rows(e.RowIndex)
                        oTSIStatus = CType([oR](stColStatus), TSStatus)
                        ' Quantities of sells and dividends are shown negative and colored.
                        ' Redemptions are negated without color; deliveries and dividend-type Init
                        ' rows are neither. The value arriving here is the formatted text from
                        ' CellValueNeeded, converted back with CDec before it is negated.
                        If e.ColumnIndex = DGV_TSOImport_f_nb.Index Then
                            bNegative = True
                            Select Case oTSIStatus
                                Case TSStatus.Sell, TSStatus.Dividend
                                    e.Value = -CDec(e.Value)
                                Case TSStatus.Redeem
                                    e.Value = -CDec(e.Value)
                                    bNegative = False
                                Case TSStatus.Delivery
                                    bNegative = False
                                Case TSStatus.Init
                                    If CInt([oR](stColType)) = TSKind.Dividend Then
                                        bNegative = False
                                    End If
                            End Select
                            If bNegative Then
                                DGVFormatting_CellForecolor(e)
                            End If
                        End If
                        ' Add red for loss
                        If e.ColumnIndex = DGV_TSOImport_f_va.Index Then
                            DGVFormatting_CellForecolor(e)
                        End If
                        ' Payment only editable for the statuses concerned
                        If e.ColumnIndex = DGV_TSOImport_f_dp.Index Then
                            ' The payment combo can be edited only for the statuses that Open can
                            ' set to NotDone. Other rows show no value and no drop-down button.
                            iComboPayment = CType(DGV_TSOImport.Rows(e.RowIndex).Cells(e.ColumnIndex), DataGridViewComboBoxCell)
                            If (oTSIStatus = TSStatus.Init AndAlso CInt([oR](stColType)) <> TSKind.Dividend) OrElse
                               oTSIStatus = TSStatus.Sell OrElse oTSIStatus = TSStatus.Settlement OrElse oTSIStatus = TSStatus.Withdrawal Then
                                iComboPayment.DisplayStyle = DataGridViewComboBoxDisplayStyle.DropDownButton
                                iComboPayment.ReadOnly = False
                            Else
                                e.Value = Nothing
                                iComboPayment.DisplayStyle = DataGridViewComboBoxDisplayStyle.[Nothing]
                                iComboPayment.ReadOnly = True
                            End If
                        End If
                        ' Force type to null
                        If e.ColumnIndex = DGV_TSOImport_f_iso.Index Then
                            ' The direction combo is active only on Sell rows; on every other
                            ' status it is blank and locked.
                            iComboType = CType(DGV_TSOImport.Rows(e.RowIndex).Cells(e.ColumnIndex), DataGridViewComboBoxCell)
                            If oTSIStatus <> TSStatus.Sell Then
                                e.Value = Nothing
                                iComboType.DisplayStyle = DataGridViewComboBoxDisplayStyle.[Nothing]
                                iComboType.ReadOnly = True
                            Else
                                iComboType.DisplayStyle = DataGridViewComboBoxDisplayStyle.DropDownButton
                                iComboType.ReadOnly = False
                            End If
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message + Environment.NewLine + ex.StackTrace,
                            stApplicationName,
                            MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' ----------------------------------------------------------------
    ''' <summary>
    ''' The datagridview needs a tooltip
    ''' </summary>
    ''' <param name="sender">DT</param>
    ''' <param name="e">Event</param>
    ''' ----------------------------------------------------------------
    Private Sub Me_DGVTSO_CellToolTipTextNeeded(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellToolTipTextNeededEventArgs)
        Dim oRow As DataRow
        Try
            ' cell update
            If bGlobalInProgress = False AndAlso e.RowIndex >= 0 AndAlso e.ColumnIndex >= 0 AndAlso
                oDataSetMain.Tables("SortedData") IsNot Nothing AndAlso e.RowIndex < oDataSetMain.Tables("SortedData").Rows.Count Then
                oRow = oDataSetMain.Tables("SortedData").Rows(e.RowIndex)
                Select Case e.ColumnIndex
                    Case DGV_TSOImport_Status.Index
                        Select Case CInt(oRow(stColStatusImport))
                            Case 0
                                e.ToolTipText = oRM.GetString("stTSRowOK")
                            Case 1
                                e.ToolTipText = oRM.GetString("stSRAlert")
                            Case 2
                                e.ToolTipText = oRM.GetString("stTSRowKO")
                            Case 3
                                e.ToolTipText = oRM.GetString("stIgnore")
                        End Select
                    Case DGV_TSOImport_f_n.Index
                        ' note only
                        If oRow(stColNote) IsNot DBNull.Value Then
                            e.ToolTipText = oRow(stColNote).ToString
                        End If
                End Select
            End If
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message + Environment.NewLine + ex.StackTrace,
                            stApplicationName,
                            MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' ----------------------------------------------------------------
    ''' <summary>
    ''' The rows of the datagridview are clicked
    ''' </summary>
    ''' <param name="sender">DT</param>
    ''' <param name="e">Event</param>
    ''' ----------------------------------------------------------------
    Private Sub Me_DGVTSO_CellMouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs)
        Try
            If e.RowIndex >= 0 AndAlso e.ColumnIndex = DGV_TSOImport_i.Index Then
                ' Validate commit the checkbox value
                DGV_TSOImport.EndEdit()
            End If
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message + Environment.NewLine + ex.StackTrace,
                            stApplicationName,
                            MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' ----------------------------------------------------------------
    ''' <summary>
    ''' The rows of the datagridview are clicked
    ''' </summary>
    ''' <param name="sender">DT</param>
    ''' <param name="e">Event</param>
    ''' ----------------------------------------------------------------
    Private Sub Me_DGVTSO_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs)
        Dim oCB As ComboBox
        Try
            If e.RowIndex >= 0 AndAlso (e.ColumnIndex = DGV_TSOImport_id_s.Index OrElse
                                        e.ColumnIndex = DGV_TSOImport_f_dp.Index OrElse e.ColumnIndex = DGV_TSOImport_f_iso.Index) Then
                ' Begin edit and open the combobox
                DGV_TSOImport.BeginEdit(False)
                oCB = CType(DGV_TSOImport.EditingControl, ComboBox)
                If oCB IsNot Nothing Then
                    oCB.DroppedDown = True
                End If
            End If
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message + Environment.NewLine + ex.StackTrace,
                            stApplicationName,
                            MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' ------------------------------------------------------------------------
    ''' <summary>
    ''' Determine the status of import for a row
    ''' </summary>
    ''' <param name="oDataRow">Row data</param>
    ''' ------------------------------------------------------------------------
    Private Function Ctrl_TSImportRowValid(ByVal oDataRow As DataRow) As BddMod.TSIStatus
        Try
            If oDataRow(stColIdSecurity) Is DBNull.Value Then
                Return TSIStatus.Ignored
            ElseIf oDataRow(stColStatus) IsNot DBNull.Value AndAlso oDataRow(stColType) IsNot DBNull.Value AndAlso
                   oDataRow(stColDate) IsNot DBNull.Value Then
                Select Case CType(oDataRow(stColStatus), TSStatus)
                    ' For Init rows the type decides the checks. A buy needs quantity and
                    ' quotation above zero and an amount of zero or less. A sell also needs a
                    ' nominal above zero, and a dividend needs quantity, quotation and nominal
                    ' with no amount test. Any other type is Ignored.
                    Case TSStatus.Init
                        Select Case CInt(oDataRow(stColType))
                            Case TSKind.Buy
                                If oDataRow(stColNb) IsNot DBNull.Value AndAlso CDec(oDataRow(stColNb)) > 0 AndAlso
                                   oDataRow(stColQuo) IsNot DBNull.Value AndAlso CDec(oDataRow(stColQuo)) > 0 AndAlso
                                   oDataRow(stColAmount) IsNot DBNull.Value AndAlso CDec(oDataRow(stColAmount)) <= 0 Then
                                    Return TSIStatus.Ok
                                Else
                                    Return TSIStatus.Alert
                                End If
                            Case TSKind.Sell
                                If oDataRow(stColNb) IsNot DBNull.Value AndAlso CDec(oDataRow(stColNb)) > 0 AndAlso
                                   oDataRow(stColQuo) IsNot DBNull.Value AndAlso CDec(oDataRow(stColQuo)) > 0 AndAlso
                                   oDataRow(stColNom) IsNot DBNull.Value AndAlso CDec(oDataRow(stColNom)) > 0 AndAlso
                                   oDataRow(stColAmount) IsNot DBNull.Value AndAlso CDec(oDataRow(stColAmount)) <= 0 Then
                                    Return TSIStatus.Ok
                                Else
                                    Return TSIStatus.Alert
                                End If
                            Case TSKind.Dividend
                                If oDataRow(stColNb) IsNot DBNull.Value AndAlso CDec(oDataRow(stColNb)) > 0 AndAlso
                                   oDataRow(stColQuo) IsNot DBNull.Value AndAlso CDec(oDataRow(stColQuo)) > 0 AndAlso
                                   oDataRow(stColNom) IsNot DBNull.Value AndAlso CDec(oDataRow(stColNom)) > 0 Then
                                    Return TSIStatus.Ok
                                Else
                                    Return TSIStatus.Alert
                                End If
                            Case Else
                                Return TSIStatus.Ignored
                        End Select
                    ' Sell-status rows need a non-negative amount. A row of type Dividend in this
                    ' status is Ko, because a sale cannot be a dividend here.
                    Case TSStatus.Sell
                        Select Case CInt(oDataRow(stColType))
                            Case TSKind.Buy
                                If oDataRow(stColNb) IsNot DBNull.Value AndAlso CDec(oDataRow(stColNb)) > 0 AndAlso
                                   oDataRow(stColQuo) IsNot DBNull.Value AndAlso CDec(oDataRow(stColQuo)) > 0 AndAlso
                                   oDataRow(stColAmount) IsNot DBNull.Value AndAlso CDec(oDataRow(stColAmount)) >= 0 Then
                                    Return TSIStatus.Ok
                                Else
                                    Return TSIStatus.Alert
                                End If
                            Case TSKind.Sell
                                If oDataRow(stColNb) IsNot DBNull.Value AndAlso CDec(oDataRow(stColNb)) > 0 AndAlso
                                   oDataRow(stColQuo) IsNot DBNull.Value AndAlso CDec(oDataRow(stColQuo)) > 0 AndAlso
                                   oDataRow(stColNom) IsNot DBNull.Value AndAlso CDec(oDataRow(stColNom)) > 0 AndAlso
                                   oDataRow(stColAmount) IsNot DBNull.Value AndAlso CDec(oDataRow(stColAmount)) >= 0 Then
                                    Return TSIStatus.Ok
                                Else
                                    Return TSIStatus.Alert
                                End If
                            Case TSKind.Dividend
                                Return TSIStatus.Ko
                            Case Else
                                Return TSIStatus.Ignored
                        End Select
                    Case TSStatus.Delivery
                        ' A delivery is Ko when its date falls after its receipt date and Ok
                        ' otherwise; Open always fills the receipt date for deliveries.
                        If CDate(oDataRow(stColDate)) > CDate(oDataRow(stColRec)) Then
                            Return TSIStatus.Ko
                        Else
                            Return TSIStatus.Ok
                        End If
                    ' Settlement needs a negative amount and withdrawal a positive one. The signs
                    ' that Open forces from the status words normally meet these tests.
                    Case TSStatus.Settlement
                        If oDataRow(stColAmount) IsNot DBNull.Value AndAlso CDec(oDataRow(stColAmount)) < 0 Then
                            Return TSIStatus.Ok
                        Else
                            Return TSIStatus.Alert
                        End If
                    Case TSStatus.Withdrawal
                        If oDataRow(stColAmount) IsNot DBNull.Value AndAlso CDec(oDataRow(stColAmount)) > 0 Then
                            Return TSIStatus.Ok
                        Else
                            Return TSIStatus.Alert
                        End If
                    ' Interests and dividends need only a quantity to be Ok.
                    Case TSStatus.Interests, TSStatus.Dividend
                        If oDataRow(stColNb) Is DBNull.Value Then
                            Return TSIStatus.Alert
                        Else
                            Return TSIStatus.Ok
                        End If
                    ' Receipt and redemption both need quantity, quotation and nominal above zero.
                    ' They differ in the amount: a receipt needs zero or less, a redemption
                    ' strictly more than zero.
                    Case TSStatus.Receipt
                        If oDataRow(stColNb) IsNot DBNull.Value AndAlso CDec(oDataRow(stColNb)) > 0 AndAlso
                           oDataRow(stColQuo) IsNot DBNull.Value AndAlso CDec(oDataRow(stColQuo)) > 0 AndAlso
                           oDataRow(stColNom) IsNot DBNull.Value AndAlso CDec(oDataRow(stColNom)) > 0 AndAlso
                           oDataRow(stColAmount) IsNot DBNull.Value AndAlso CDec(oDataRow(stColAmount)) <= 0 Then
                            Return TSIStatus.Ok
                        Else
                            Return TSIStatus.Alert
                        End If
                    Case TSStatus.Redeem
                        If oDataRow(stColNb) IsNot DBNull.Value AndAlso CDec(oDataRow(stColNb)) > 0 AndAlso
                           oDataRow(stColQuo) IsNot DBNull.Value AndAlso CDec(oDataRow(stColQuo)) > 0 AndAlso
                           oDataRow(stColNom) IsNot DBNull.Value AndAlso CDec(oDataRow(stColNom)) > 0 AndAlso
                           oDataRow(stColAmount) IsNot DBNull.Value AndAlso CDec(oDataRow(stColAmount)) > 0 Then
                            Return TSIStatus.Ok
                        Else
                            Return TSIStatus.Alert
                        End If
                End Select
                Return TSIStatus.Ignored
            Else
                Return TSIStatus.Alert
            End If
        Catch ex As System.Exception
            oMsg.ShowDialog(ex.Message + Environment.NewLine + ex.StackTrace,
                            stApplicationName,
                            MessageBoxButtons.OK, MessageBoxIcon.None)
            Return TSIStatus.Ignored
        End Try
    End Function

    ''' ----------------------------------------------------------------
    ''' <summary>
    ''' Rebuild the grid view data from the import table - then refresh
    ''' </summary>
    ''' <param name="iIndex">If different from 0, the row to select again</param>
    ''' ----------------------------------------------------------------
    Private Sub Me_DGVTSO_FillData(ByVal iIndex As Integer)
        Try
            Dim iIndexDGV As Integer = DGV_TSOImport.FirstDisplayedScrollingRowIndex
            ' Build table to display in grid view
            If oDataSetMain.Tables("SortedData") Is Nothing Then
                Dim dtImportSQL As DataTable = oDataSetMain.Tables("ComboAcc").Clone
                dtImportSQL.TableName = "SortedData"
                oDataSetMain.Tables.Add(dtImportSQL)
            Else
                oDataSetMain.Tables("SortedData").Clear()
            End If
            ' Select data ordered
            Dim drTSI As DataRow() = oDataSetMain.Tables("ComboAcc").Select("", stSortSecurity)
            For Each drRow As DataRow In drTSI
                oDataSetMain.Tables("SortedData").ImportRow(drRow)
            Next
            ' Load data in grid view
            DGV_TSOImport.Invalidate()
            ' Move the cursor to original position if needed
            If iIndex > 0 Then
                DGV_SelectLineFromId(iIndex.ToString,
                                     DGV_TSOImport_id.Index,
                                     DGV_TSOImport,
                                     iIndexDGV)
            End If
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message + Environment.NewLine + ex.StackTrace,
                            stApplicationName,
                            MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' ----------------------------------------------------------------
    ''' <summary>
    ''' Verify how many rows are selected after a check one
    ''' </summary>
    ''' ----------------------------------------------------------------
    Private Sub FlushInfoSelectCheck()
        Try
            Dim iNbChecked As Integer = 0
            For Each oRow As DataRow In oDataSetMain.Tables("SortedData").Rows
                If CBool(oRow(stColImport)) Then
                    iNbChecked += 1
                End If
            Next
            TSL_TSOImport_NbTS.Text = String.Format(oRM.GetString("stImportDetailNb"), DGV_TSOImport.RowCount, iNbChecked)
            DGV_TSOImport.Invalidate()
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message + Environment.NewLine + ex.StackTrace,
                            stApplicationName,
                            MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' ----------------------------------------------------------------
    ''' <summary>
    ''' Select all valid rows for import
    ''' </summary>
    ''' ----------------------------------------------------------------
    Private Sub Set_CheckAll()
        Try
            For Each oRow As DataRow In oDataSetMain.Tables("ComboAcc").Rows
                If Not CBool(oRow(stColImport)) AndAlso CInt(oRow(stColStatusImport)) = TSIStatus.Ok Then
                    oRow(stColImport) = True
                End If
            Next
            Me_DGVTSO_FillData(0)
            FlushInfoSelectCheck()
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message + Environment.NewLine + ex.StackTrace,
                            stApplicationName,
                            MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' ----------------------------------------------------------------
    ''' <summary>
    ''' Deselect all rows for import
    ''' </summary>
    ''' ----------------------------------------------------------------
    Private Sub Set_CheckNone()
        Try
            For Each oRow As DataRow In oDataSetMain.Tables("ComboAcc").Rows
                If CBool(oRow(stColImport)) Then
                    oRow(stColImport) = False
                End If
            Next
            Me_DGVTSO_FillData(0)
            FlushInfoSelectCheck()
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message + Environment.NewLine + ex.StackTrace,
                            stApplicationName,
                            MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' ------------------------------------------------------------------------
    ''' <summary>
    ''' Account combo change
    ''' </summary>
    ''' <param name="sender">Combo</param>
    ''' <param name="e">Empty</param>
    ''' ------------------------------------------------------------------------
    Private Sub Me_CB_AccountSelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs)
        Try
            If bGlobalInProgress = False Then
                sAccountData = Get_AccountData(CInt(CB_Account.SelectedValue))
                ' Refresh all data in the datagridview
                DGV_TSOImport.Invalidate()
            End If
        Catch eX As System.Exception
            oMsg.ShowDialog(eX.Message + Environment.NewLine + eX.StackTrace,
                            stApplicationName, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' ----------------------------------------------------------------
    ''' <summary>
    ''' Click to deselect all TS for import
    ''' </summary>
    ''' <param name="sender">The control clicked</param>
    ''' <param name="e">Empty</param>
    ''' ----------------------------------------------------------------
    Private Sub Me_BtnClick_SelectNone(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Deselects every row in both tables.
        Set_CheckNone()
    End Sub

    ''' ----------------------------------------------------------------
    ''' <summary>
    ''' Click to select all TS for import
    ''' </summary>
    ''' <param name="sender">The control clicked</param>
    ''' <param name="e">Empty</param>
    ''' ----------------------------------------------------------------
    Private Sub Me_BtnClick_SelectAll(ByVal sender As Object, ByVal e As EventArgs)
        ' Selects only the rows that passed validation; the others stay unchecked.
        Set_CheckAll()
    End Sub

End Class
