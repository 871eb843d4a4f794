' Handles the Delete and Modify menu actions of the account book form. Each action works on
' whichever grid, Forced or Live, has focus. Delete checks the selected transaction, and any
' transaction linked to it, against their accounts' date limits and asks the user to confirm. It
' then saves the amount and note of each transaction in the note table, deletes them in one SQL
' batch, recomputes paid-by-period card balances, updates the DataSet and refreshes the grids.
' Modify copies the transaction tables into activity tables, builds a TransactionPeriodic from the
' selected row and passes it to a plugin form, then refreshes the grids and reselects the row.
' Both actions set bDeSelectOnLostFocusMain to False while their dialogs are open and set it back
' to True afterwards.
Imports System.IO
Imports GesFineBdd.BddMod
Imports GesFineClass

Partial Public Class F_ABM
    Inherits System.Windows.Forms.Form

#Region "Menu Create"


#Region "Subs Menu"
    ''' <summary>
    ''' Deletes the selected transaction and, for a card row synchronised from a debit or a standing
    ''' order, also its linked transaction. Before each transaction is deleted, its amount and
    ''' decrypted note are written to the note table, so a record of what was removed remains. Any
    ''' exception sets the deselect flag back and shows the message with its stack trace.
    ''' </summary>
    Private Sub MenuItem_CreateMenuItem_Delete()
        Dim drDelete As DataRow 'Row to delete
        Try
            Dim oDGV As DataGridView
            Dim sTable As String
            'According to the focus, the DGV which will be impacted is defined
            If DataGridView_Forced.Focused Then oDGV = DataGridView_Forced : sTable = TableMain_Forced Else oDGV = DataGridView_Live : sTable = TableMain_Live
            'Get selected line in DataGridView
            Dim iIndexSelected As Integer
            ' iIndexSelected is also handed to the helper and is used again at the end to reselect
            ' a row at the same grid position after the refresh.
            drDelete = DGV_Get_DataRowSelected(oDGV, sTable, iIndexSelected)
            ' With no selected row nothing happens, and the deselect flag is left unchanged.
            If drDelete IsNot Nothing Then
                'Get Account in DataSet
                Dim oAccount As AccountHolder = Get_AccountData(CInt(drDelete(ColumnField_AccountID)))
                'Don't allow to select the autoreport if card summary is selected
                bDeSelectOnLostFocusMain = False
                'DON'T RESTORE STATUS BECAUSE IT DEPENDS ON STATUS OF THE ACCOUNT SELECTED(FORCED OR LIVE)
                'Not allowed to delete if the account is a card paid without a linked account and the line is a link
                If oAccount.Kind = AType.AccountCard OrElse oAccount.Kind = AType.AccountCardForced Then
                    ' Refusal case: on a card account paid without a linked account, a row whose
                    ' link kind is TCLink cannot be deleted. The GoTo skips the whole deletion but
                    ' still lands on the line that sets the deselect flag back.
                    If oAccount.KindPaid = APaidType.WithoutLinkAccount Then
                        If drDelete(ColumnField_KindLink).ToString = CInt(TCLinkType.TCLink).ToString Then
                            oMsg.ShowDialog(oRM.GetString("Message_CantDeleteTCOutPaidAccount"), oRM.GetString("Msg_Caption_Alert_TCInform"), MessageBoxButtons.OK, MessageBoxIcon.Information) 'You cannot delete this transaction. It is not possible to pay from this account.
                            GoTo Already_Ask
                        End If
                    End If
                End If

                ' A False result sends the code into the report-date check below instead of
                ' straight to the confirmation question.
                Dim bOkDate As Boolean = Ctrl_DateTCInfDateCompare(oAccount, CDate(drDelete(ColumnField_Date)))

                ' Defaults for a row with no linked transaction: the related date check counts as
                ' passed and the plain confirmation message is used.
                Dim bOkDateRelated As Boolean = True
                Dim sMsg As String = String.Empty
                Dim oAccountRelated As AccountHolder = Nothing
                Dim oTCRelated As Transaction = Nothing
                ' Only link kinds TCFromCrFromD and TCFromCrFromSO with a non-null linked id load
                ' a related account and transaction. Every other case, including a null link kind,
                ' falls back to the simple message.
                If drDelete(ColumnField_KindLink) IsNot DBNull.Value Then
                    Dim iDelete As TCLinkType = CType(CInt(drDelete(ColumnField_KindLink)), TCLinkType)
                    Select Case iDelete
                        Case TCLinkType.TCFromCrFromD, TCLinkType.TCFromCrFromSO
                            If drDelete(ColumnField_IdTCLinked) IsNot DBNull.Value Then
                                ' The linked id is looked up as a plain transaction to find its
                                ' owning account and its data. Its value date is then checked
                                ' against that account in the same way as the selected row.
                                oAccountRelated = Get_AccountFromIdTransaction(CInt(drDelete(ColumnField_IdTCLinked)), TCorTCPorTSO.TC, False)
                                oTCRelated = Get_TCData(CInt(drDelete(ColumnField_IdTCLinked)))
                                bOkDateRelated = Ctrl_DateTCInfDateCompare(oAccountRelated, oTCRelated.dDateValue)
                                Select Case iDelete
                                    Case TCLinkType.TCFromCrFromD
                                        sMsg = oRM.GetString("Msg_DeleteActivitySynchroCardFromDebit")
                                    Case TCLinkType.TCFromCrFromSO
                                        'It will be only the TC of the card that will be deleted
                                        sMsg = String.Format(oRM.GetString("Msg_DeleteActivitySynchroCardFromSO"), oAccountRelated.stNameDecrypted.ToUpper)
                                End Select
                            Else
                                sMsg = oRM.GetString("Msg_DeleteActivitySimpleTC")
                            End If
                        Case Else
                            sMsg = oRM.GetString("Msg_DeleteActivitySimpleTC")
                    End Select
                Else
                    sMsg = oRM.GetString("Msg_DeleteActivitySimpleTC")
                End If

                Dim bOK As Boolean = Get_BooleanOrFalse(bOkDate, bOkDateRelated)

                ' bOK2 stays True when both date checks pass, so the confirmation question is then
                ' asked directly.
                Dim bOK2 As Boolean = True

                'If date of TC is wrong (operation with a cleared accountancy or impacting reports), ask if is a good idea to delete
                If bOK = False Then
                    Dim oAccountCheck As AccountHolder
                    Dim oTcCheck As Date
                    ' When both checks failed, only one account is reported. If the selected
                    ' account's validated check date is later than or equal to the related one's,
                    ' the selected row's account and date are used; otherwise the linked
                    ' transaction's are used.
                    If bOkDate = False AndAlso bOkDateRelated = False Then
                        If oAccount.oValidatedCheckDate >= oAccountRelated.oValidatedCheckDate Then 'the comparison is inverted so when checkdate=disable, it's not possible for user
                            oAccountCheck = oAccount
                            oTcCheck = CDate(drDelete(ColumnField_Date))
                        Else
                            oAccountCheck = oAccountRelated
                            oTcCheck = oTCRelated.dDateValue
                        End If
                    Else
                        ' Only one check failed in this branch, so exactly one of these two
                        ' assignments runs.
                        If bOkDate = False Then
                            oAccountCheck = oAccount
                            oTcCheck = CDate(drDelete(ColumnField_Date))
                        End If
                        If bOkDateRelated = False Then
                            oAccountCheck = oAccountRelated
                            oTcCheck = oTCRelated.dDateValue
                        End If
                    End If
                    Dim sMsg1 As String
                    Dim sMsg2 As String
                    ' The message texts depend on whether the account being checked is the
                    ' selected row's own or the linked one. sMsg1 adds a second paragraph, and
                    ' sMsg2 is the alternative text passed along with it.
                    If oAccountCheck.iIdAccount = oAccount.iIdAccount Then
                        sMsg1 = String.Format(oRM.GetString("Msg_AccountError_InfDate_Delete1_User"), oAccount.stNameDecrypted.ToUpper) + Environment.NewLine + Environment.NewLine + oRM.GetString("Msg_AccountError2_InfDate_User")
                        sMsg2 = String.Format(oRM.GetString("Msg_AccountError_InfDate_Delete1b_User"), oAccount.stNameDecrypted.ToUpper)
                    Else
                        sMsg1 = String.Format(oRM.GetString("Msg_AccountError_InfDate_Link_User"), oAccountRelated.stNameDecrypted.ToUpper) + Environment.NewLine + Environment.NewLine + oRM.GetString("Msg_AccountError2_InfDate_User")
                        sMsg2 = String.Format(oRM.GetString("Msg_AccountError_InfDate_Link_User_Archived"), oAccountRelated.stNameDecrypted.ToUpper)
                    End If
                    'If amount or category isn't null then date must be between the date of availability and the date before archive
                    If CDec(drDelete(ColumnField_Amount)) <> 0 OrElse CInt(drDelete(ColumnField_Category)) <> 0 Then
                        ' The result of this call decides whether the confirmation question is
                        ' shown at all. The caption and both texts are passed for it to display.
                        bOK2 = Ctrl_DateTCInfDateCompareReport(oAccountCheck, oTcCheck, sMsg1, sMsg2, oRM.GetString("Msg_Caption_Alert_TCInform"))
                    End If
                End If

                ' The default button is No (Button2), so deletion only goes ahead on an explicit
                ' Yes. DoEvents lets the form repaint after the dialog closes and before the
                ' database work starts.
                If bOK2 AndAlso oMsg.ShowDialog(sMsg, oRM.GetString("Msg_Caption_Alert_TCInform"), MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button2) = System.Windows.Forms.DialogResult.Yes Then
                    Application.DoEvents()
                    '……………………………………………………………………………………
                    '………………………………………………… Save Current State of the account
                    '……………………………………………………………………………………

                    'To identify the action
                    Dim iCodeAction As Integer = CInt(Run_FunctionStaticFromPlugin(Path.Combine(Path.Combine(oIPlugSetting.Info.DirectoryPath, "Plugins"), "RefAccount.Dll"), "PLG_AccVariableEx", "Get_ActionCode_Modif", Nothing))

                    ' The key is built from id 0 and the account id, so each account has its own
                    ' key. The selected row's user and note are decrypted and re-encrypted with
                    ' this account's key, and the linked transaction uses its own account's key
                    ' below.
                    Dim oEncryptAccount As EncryptData = New EncryptData(Get_StringId(0, Integer.MaxValue), Get_StringId(oAccount.iIdAccount, Integer.MaxValue))
                    Dim sUserName As String = oRM.GetString("Music_User")
                    Dim sUserEncliphered As String
                    ' The stored user text is prefixed with the resource label and a space. An
                    ' empty stored user gives just the label.
                    If drDelete(ColumnField_User).ToString <> String.Empty Then
                        sUserEncliphered = sUserName + SpaceEx(1) + oEncryptAccount.DecryptData(drDelete(ColumnField_User).ToString)
                    Else
                        sUserEncliphered = sUserName
                    End If
                    Dim UserSelectEncliphered As String = oEncryptAccount.EncryptData(sUserEncliphered)

                    ' The preserved note starts with the amount, formatted with this account's
                    ' decimal settings, followed on the next line by the decrypted note if there
                    ' is one. The saved note therefore always shows the amount that was deleted.
                    Dim stAmount As String = String.Format(oRM.GetString("FromttAmount"), FormatNumber_Transaction(CDec(drDelete(ColumnField_Amount)), oAccount.iNbDecimalMax, oAccount.iNbDecimalDisplay, True, False))
                    Dim stNote As String
                    If drDelete(ColumnField_Note).ToString <> String.Empty Then
                        stNote = stAmount + Environment.NewLine + oEncryptAccount.DecryptData(drDelete(ColumnField_Note).ToString)
                    Else
                        stNote = stAmount
                    End If
                    Dim NoteEncliphered As String = oEncryptAccount.EncryptData(stNote)
                    ' The batch holds the note insert for the transaction id, then a delete
                    ' statement whose text starts with Order_SQL_DeleteTransaction_Begin and is
                    ' closed here with the id and ");". The linked pair is appended below, so
                    ' everything runs in one ExecuteSQLNonQuery call.
                    Dim stInsert As String = "INSERT INTO " + TableNote_Name + "(" + ColumnField_User + "," + ColumnField_Note + "," + ColumnField_TransactionId + ") VALUES ('" + UserSelectEncliphered + "','" + NoteEncliphered + "'," + CStr(CInt(drDelete(ColumnField_IdTransaction))) + ");" + Environment.NewLine + Order_SQL_DeleteTransaction_Begin + CStr(CInt(drDelete(ColumnField_IdTransaction))) + ");"

                    Dim stUserLinked As String = String.Empty
                    Dim stNoteLinked As String = String.Empty
                    ' A related account id above zero means a linked transaction was loaded
                    ' earlier. Otherwise only the selected row is removed.
                    If oAccountRelated.iIdAccount > 0 Then
                        Dim oEncryptRelated As EncryptData = New EncryptData(Get_StringId(0, Integer.MaxValue), Get_StringId(oAccountRelated.iIdAccount, Integer.MaxValue))
                        ' The user part for the linked transaction comes from its cheque field,
                        ' passed through DecryptData with the related account's key.
                        If oTCRelated.stChequeDecrypted <> String.Empty Then
                            stUserLinked = sUserName + SpaceEx(1) + oEncryptRelated.DecryptData(oTCRelated.stChequeDecrypted)
                        Else
                            stUserLinked = sUserName
                        End If
                        Dim UserSelectEncliphered2 As String = oEncryptRelated.EncryptData(stUserLinked)

                        ' stAmount is reused here, now formatted with the linked amount and the
                        ' related account's decimal settings.
                        stAmount = String.Format(oRM.GetString("FromttAmount"), FormatNumber_Transaction(oTCRelated.dcAmount, oAccountRelated.iNbDecimalMax, oAccountRelated.iNbDecimalDisplay, True, False))

                        If oTCRelated.stNoteDecrypted <> String.Empty Then
                            stNoteLinked = stAmount + Environment.NewLine + oEncryptRelated.DecryptData(oTCRelated.stNoteDecrypted)
                        Else
                            stNoteLinked = stAmount
                        End If
                        Dim NoteEncliphered2 As String = oEncryptRelated.EncryptData(stNoteLinked)
                        stInsert += Environment.NewLine + "INSERT INTO " + TableNote_Name + "(" + ColumnField_User + "," + ColumnField_Note + "," + ColumnField_TransactionId + ") VALUES ('" + UserSelectEncliphered2 + "','" + NoteEncliphered2 + "'," + CStr(oTCRelated.iIdTransaction) + ");" + Environment.NewLine + Order_SQL_DeleteTransaction_Begin + CStr(oTCRelated.iIdTransaction) + ");"
                    End If

                    'To insert in NoteTable the note linked with TC
                    ExecuteSQLNonQuery(stInsert, oConnection, True, True, True, Nothing)

                    'Update of the amount of available paid by period if the account update is a paid by period
                    If oAccountRelated.iIdAccount > 0 Then
                        If oAccountRelated.Kind = AType.AccountCard OrElse oAccountRelated.Kind = AType.AccountCardForced Then
                            ' After the deletion, the paid-by-period amounts of a related card
                            ' paid without a linked account are recomputed. The call uses today's
                            ' date, the current culture and the action code read from the plugin.
                            If oAccountRelated.KindPaid = APaidType.WithoutLinkAccount Then UpdatePaidAccountByPeriod(iCodeAction, oAccountRelated.iIdAccount, oAccountRelated.iNbDecimalMax, oAccountRelated.iNbMonthToDisplayTCP, oAccountRelated.ValuePeriodByPeriod, oAccountRelated.PaymentDateByPeriod, Date.Today, System.Globalization.CultureInfo.CurrentCulture, bLoadingGesFine, False)
                        End If
                    End If

                    'Update of the amount of available paid by period if the current account update is a paid by period
                    If oAccount.Kind = AType.AccountCard OrElse oAccount.Kind = AType.AccountCardForced Then
                        ' The same recomputation runs for the selected row's own account when it
                        ' is such a card.
                        If oAccount.KindPaid = APaidType.WithoutLinkAccount Then UpdatePaidAccountByPeriod(iCodeAction, oAccount.iIdAccount, A_NbDecimalMax, oAccount.iNbMonthToDisplayTCP, oAccount.ValuePeriodByPeriod, oAccount.PaymentDateByPeriod, Date.Today, System.Globalization.CultureInfo.CurrentCulture, bLoadingGesFine, False)
                    End If

                    '……………………………………………………………………………………
                    '………………………………………………… Modif DataSet
                    '……………………………………………………………………………………
                    'To add the note in the note table of the DataSet
                    Dim drToModify As DataRow = oDataSetMain.Tables(TableNote_Name).Rows.Find(CInt(drDelete(ColumnField_IdTransaction)))
                    ' Note rows are found by transaction id: an existing row is overwritten,
                    ' otherwise a new one is added. The DataSet keeps the plain user and note
                    ' text, while the database received the encrypted text. AcceptChanges marks
                    ' the row unchanged because the database is already written.
                    If drToModify IsNot Nothing Then
                        drToModify(ColumnField_User) = sUserEncliphered
                        drToModify(ColumnField_Note) = stNote
                        drToModify.AcceptChanges()
                    Else
                        ' The values are passed in this column order: transaction id, account id,
                        ' kind, date, user, note.
                        oDataSetMain.Tables(TableNote_Name).Rows.Add(CInt(drDelete(ColumnField_IdTransaction)), oAccount.iIdAccount, CInt(drDelete(ColumnField_Kind)), CDate(drDelete(ColumnField_Date)), sUserEncliphered, stNote)
                        oDataSetMain.Tables(TableNote_Name).AcceptChanges()
                    End If

                    'To add the note in the note table of the DataSet for the TC Related
                    If oAccountRelated.iIdAccount > 0 Then
                        'NoteLinked...
                        drToModify = oDataSetMain.Tables(TableNote_Name).Rows.Find(oTCRelated.iIdTransaction)
                        ' The linked transaction's note row is updated in the same way, with its
                        ' real date used as the row date.
                        If drToModify IsNot Nothing Then
                            drToModify(ColumnField_User) = stUserLinked
                            drToModify(ColumnField_Note) = stNoteLinked
                            drToModify.AcceptChanges()
                        Else
                            oDataSetMain.Tables(TableNote_Name).Rows.Add(oTCRelated.iIdTransaction, oAccountRelated.iIdAccount, CInt(oTCRelated.Kind), oTCRelated.dDateReal, stUserLinked, stNoteLinked)
                            oDataSetMain.Tables(TableNote_Name).AcceptChanges()
                        End If
                        'NoteLinked end
                    End If

                    '……………………………………………………………………………………
                    '………………………………………………… Display Part
                    '……………………………………………………………………………………

                    Dim iIndexLiveCurrent As Integer = DataGridView_Live.FirstDisplayedScrollingRowIndex
                    ' Both scroll positions are read before the refresh so the view can be put
                    ' back afterwards.
                    Dim iIndexForcedCurrent As Integer = DataGridView_Forced.FirstDisplayedScrollingRowIndex
                    ' The row's date decides which grid gets its scroll position back after the
                    ' refresh.
                    Dim oDate As Date = CDate(drDelete(ColumnField_Date))
                    ' Reloads all data after the deletion, so the grids no longer show the removed
                    ' rows.
                    Update_PluginData(RefreshType.All, String.Empty)

                    ' A row dated today or earlier restores the Live grid's scroll, but only when
                    ' the deletion came from that grid. The Rows.Count guard avoids setting a
                    ' position on an empty grid.
                    If oDate <= Today Then
                        If oDGV Is DataGridView_Live Then
                            If iIndexLiveCurrent > -1 Then
                                If oDGV.Rows.Count > 0 Then oDGV.FirstDisplayedScrollingRowIndex = iIndexLiveCurrent
                            End If
                        End If
                    End If
                    ' A future-dated row restores the Forced grid's scroll in the same way.
                    If oDate > Today Then
                        If oDGV Is DataGridView_Forced Then
                            If iIndexForcedCurrent > -1 Then
                                If oDGV.Rows.Count > 0 Then oDGV.FirstDisplayedScrollingRowIndex = iIndexForcedCurrent
                            End If
                        End If
                    End If
                    'Move up one if necessary
                    If iIndexSelected < oDGV.Rows.Count Then
                        ' Example: the grid had 5 rows and the row at index 2 was deleted, leaving
                        ' 4 rows; since 2 < 4, the row that moved into position 2 is selected. If
                        ' index 4 was deleted, 4 < 4 is false and nothing is selected.
                        oDGV.Rows(iIndexSelected).Selected = True
                    End If
                End If
' Both the refusal jump and the normal end, whether the user confirmed or cancelled, pass through
' this label.
Already_Ask:
                bDeSelectOnLostFocusMain = True
            End If
        Catch ex As Exception
            bDeSelectOnLostFocusMain = True
            oMsg.ShowDialog(ex.Message + Environment.NewLine + ex.StackTrace, "Msg_Caption_CriticalDelete", MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try

    End Sub
#End Region

    ''' <summary>
    ''' Prepares activity copies of the transaction tables and a TransactionPeriodic record of the
    ''' selected row, then hands the record to a plugin form. When the form returns, the data is
    ''' refreshed and the same transaction is reselected by id.
    ''' </summary>
    Private Sub MenuItem_CreateMenuItem_Modify()
        Try
            'Displaying grid concerned by action
            Dim oDGV As DataGridView
            Dim sTable As String
            'According to the focus, the DGV which will be impacted is defined
            If DataGridView_Forced.Focused Then oDGV = DataGridView_Forced : sTable = TableMain_Forced Else oDGV = DataGridView_Live : sTable = TableMain_Live

            'Get selected line in DataGridView
            Dim dateSelect As Date
            Dim iIndexLiveCurrent As Integer
            Dim iIndexForcedCurrent As Integer
            Dim drCurrent As DataRow
            drCurrent = DGV_Get_DataRowSelected(oDGV, sTable)
            ' With no selection the method exits before any table is touched.
            If drCurrent Is Nothing Then Exit Sub

            ' The date is taken from the grid row before drCurrent is replaced by the main-table
            ' row with the same transaction id. That main-table row supplies every field below.
            dateSelect = CDate(drCurrent(ColumnField_Date))
            'Get row selected
            drCurrent = oDataSetMain.Tables(TableMain_Name).Rows.Find(CInt(drCurrent(ColumnField_IdTransaction)))

            'Delete STable_TCPActivity if exists (table used by customize view plugin)
            Update_PluginTables("GesFine_CustomizeView.dll", True, MultiOrSingleMode.Multi)
            ' On first use the table is loaded from the database and keyed on
            ' ColumnField_IdSingleOrLinkedTransferred. On later calls it is only emptied, so it
            ' never keeps rows from an earlier edit.
            If oDataSetMain.Tables(Message_Nameof_TableCTCP) Is Nothing Then 'in case not present
                LoadTableBddInTableDts(Message_Nameof_TableCTCP, Order_NameofInitializeDatabaseSQL_SELECT_ForDeferred_WITHOUTWHERE, oConnection, oDataSetMain, Nothing)
                oDataSetMain.Tables(Message_Nameof_TableCTCP).PrimaryKey = New DataColumn() {oDataSetMain.Tables(Message_Nameof_TableCTCP).Columns(ColumnField_IdSingleOrLinkedTransferred)}
            Else
                oDataSetMain.Tables(Message_Nameof_TableCTCP).Clear() 'Table is cleared
            End If
            'Copy of Tables_TCP in Tables_TCPActivity
            Dim stArrayFrom As String = SAll_ActivityTableToCopy
            Dim stArrayTo As String = SAll_ActivityTableToCopyTo
            Dim arrayFrom() As String = stArrayFrom.Split(CChar(","))
            ' The two comma-separated lists are paired by position: arrayFrom(i) is copied into
            ' arrayTo(i).
            Dim arrayTo() As String = stArrayTo.Split(CChar(","))

            For i As Integer = 0 To 2 'first three are TableTransaction, TableTransfert and TableDeferred
                ' On first use the target is a schema-only Clone under the new name. For i = 0 and
                ' 1 its id column is also renamed to ColumnField_NameOf_StId. On later calls the
                ' existing target is only emptied.
                If oDataSetMain.Tables(arrayTo(i)) Is Nothing Then
                    Dim oDTNew As DataTable = oDataSetMain.Tables(arrayFrom(i)).Clone
                    oDTNew.TableName = arrayTo(i)
                    oDataSetMain.Tables.Add(oDTNew)
                    'For transaction, transfert rename the columns Id to stId
                    If i < 2 Then
                        oDTNew.Columns(ColumnField_IdTransaction).ColumnName = ColumnField_NameOf_StId
                    End If
                Else
                    oDataSetMain.Tables(arrayTo(i)).Clear() 'Table is cleared
                End If
                For Each elm As DataRow In oDataSetMain.Tables(arrayFrom(i)).Rows
                    ' Copying through ItemArray depends on the clone keeping the source's column
                    ' order; the rename only changes a column name, not its position.
                    Dim odr As Object() = elm.ItemArray
                    Dim oDRNew As DataRow = oDataSetMain.Tables(arrayTo(i)).NewRow
                    oDRNew.ItemArray = odr
                    oDataSetMain.Tables(arrayTo(i)).Rows.Add(oDRNew)
                Next
            Next
            'It is not necessary to copy the Detail table
            'Copy TransactionPeriodic
            Dim oTCPeriodic As TransactionPeriodic = Nothing
            ' The record starts from its default value, so iIdCB and iIdThirdParty keep their
            ' defaults when the row holds null.
            oTCPeriodic.iIdTransaction = CInt(drCurrent(ColumnField_IdTransaction))
            oTCPeriodic.iIdAccount = CInt(drCurrent(ColumnField_AccountID))
            oTCPeriodic.KindTC = CType(CInt(drCurrent(ColumnField_Kind)), TCType)

            If drCurrent(ColumnField_CBField) IsNot DBNull.Value Then oTCPeriodic.iIdCB = CInt(drCurrent(ColumnField_CBField))
            ' dDateBegin and, below, dDateLast both take the row's value date, and dDateEnd is
            ' left empty.
            oTCPeriodic.dDateBegin = CDate(drCurrent(ColumnField_DateValue))

            oTCPeriodic.dDateEnd = Nothing
            oTCPeriodic.bWorkingDay = False 'not used in this case

            oTCPeriodic.dcAmount = CDec(drCurrent(ColumnField_Amount))

            If drCurrent(ColumnField_ThirdParty) IsNot DBNull.Value Then oTCPeriodic.iIdThirdParty = CInt(drCurrent(ColumnField_ThirdParty))
            oTCPeriodic.iIdCategory = CInt(drCurrent(ColumnField_Category))

            'Who, Number Cheque and Note
            Dim oEncrypt As EncryptData = New EncryptData(Get_StringId(0, Integer.MaxValue), Get_StringId(oTCPeriodic.iIdAccount, Integer.MaxValue))
            ' Cheque and note are decrypted with the account's key. If decryption fails, the
            ' integrity-error resource text is put in the field instead of stopping the edit.
            Dim stDataDecrypted As String = drCurrent(ColumnField_Cheque).ToString
            If stDataDecrypted <> String.Empty Then
                Try
                    oTCPeriodic.stLinkDecrypted = oEncrypt.DecryptData(stDataDecrypted)
                Catch ex As Exception
                    oTCPeriodic.stLinkDecrypted = oRM.GetString("Msg_IntegrityError")
                End Try
            End If

            stDataDecrypted = drCurrent(ColumnField_Note).ToString
            If stDataDecrypted <> String.Empty Then
                Try
                    oTCPeriodic.stNoteDecrypted = oEncrypt.DecryptData(stDataDecrypted)
                Catch ex As Exception
                    oTCPeriodic.stNoteDecrypted = oRM.GetString("Msg_IntegrityError")
                End Try
            End If
            oTCPeriodic.dDateLast = CDate(drCurrent(ColumnField_DateValue))
            oTCPeriodic.bArchived = False

            'New modification don't deselect if card
            bDeSelectOnLostFocusMain = False

            ' The deselect flag stays False while the plugin form is open and is set back once the
            ' call returns.
            Get_Plugin("GesFine_CustomizeView.dll", True).OpenForm1(FormType.TCPeriodicModifAndCustomizeView, Me.Handle, New Object() {oTCPeriodic, False, True, False, 0, True})

            bDeSelectOnLostFocusMain = True

            Application.DoEvents()


            '…………………………………………………………………
            '…… Indexes to place the DGV in right place
            '…………………………………………………………………
            iIndexLiveCurrent = DataGridView_Live.FirstDisplayedScrollingRowIndex
            ' The scroll positions are read after the plugin form has returned, just before the
            ' refresh.
            iIndexForcedCurrent = DataGridView_Forced.FirstDisplayedScrollingRowIndex

            ' Layout of the Forced grid is suspended during the full refresh and resumed right
            ' after.
            DataGridView_Forced.SuspendLayout()

            '…………………………………………………………
            '………OPERATION PERFORMED BY THE RETURN OF THE PLUGIN FORM
            '…………………………………………………………
            'Updates all, lines which will be applied and those of the summary cards
            Update_PluginData(RefreshType.All, String.Empty)

            DataGridView_Forced.ResumeLayout()

            'Put back index in right place
            If dateSelect <= Date.Today AndAlso oDGV Is DataGridView_Live Then
                ' The edited transaction is reselected by its id, not by row position, and only in
                ' the grid it came from. The same date rule as in Delete decides which grid that
                ' is.
                DGV_SelectLineFromId(oTCPeriodic.iIdTransaction.ToString, Column_Kind.Index, DataGridView_Live, iIndexLiveCurrent)
            End If
            If dateSelect > Date.Today AndAlso oDGV Is DataGridView_Forced Then
                ' Future-dated rows are reselected in the Forced grid, using its own kind column
                ' and saved scroll index.
                DGV_SelectLineFromId(oTCPeriodic.iIdTransaction.ToString, Column_KindForced.Index, DataGridView_Forced, iIndexForcedCurrent)
            End If

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message + Environment.NewLine + ex.StackTrace, "Msg_Caption_CriticalDelete", MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub
#End Region
End Class
