' Displays TS operations in the DGV_TSOM grid in virtual mode, using the TSO_Manual table of
' oDataSetMain as the row source, with grid row N read from table row N. CellValueNeeded turns
' each field into display text or an icon based on the row's status and kind. CellValuePushed
' writes the Select checkbox back into the matching rows of TSO_ListPointing and TSO_Manual, found
' by key. CellFormatting then adjusts the sign, colour or background of three amount columns.
' SecurityTSVariable.bGlobalInProgress gates both read handlers, and every handler reports
' exceptions in oMsg without rethrowing them.
Imports GesFineBdd
Partial Public Class F_TSOM
    Inherits Form

    ''' <summary>
    ''' Supplies the value of one virtual cell on demand. It reads the TSO_Manual row at e.RowIndex
    ''' and sets e.Value by column. Any column or case that sets nothing leaves the cell empty.
    ''' </summary>
    Private Sub DGV_TSOM_CellValueNeeded(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellValueEventArgs)
        Try
            ' While a global operation is in progress, no value is supplied, so the grid shows
            ' empty cells until it repaints after the flag clears.
            If SecurityTSVariable.bGlobalInProgress = False Then
                'if datasource is not null
                If oDataSetMain.Tables(TSOperation.TSO_Manual) IsNot Nothing Then
                    'if row count is inferior to datasource.rows.count
                    If e.RowIndex < oDataSetMain.Tables(TSOperation.TSO_Manual).Rows.Count Then
                        'get the line
                        Dim oRow As DataRow = oDataSetMain.Tables(TSOperation.TSO_Manual).Rows(e.RowIndex)
                        '---------------------------------------------------------------------------------
                        'fill the cell
                        '---------------------------------------------------------------------------------
                        Select Case e.ColumnIndex
                            ' The checkbox state comes from TSO_Selected, which CellValuePushed
                            ' keeps in step with user clicks.
                            Case DGC_TSOM_Select.Index
                                e.Value = oRow.Item(TSOperation_Fields.TSO_Selected)
                            ' DBNull.ToString returns an empty string, so a null comment and a
                            ' blank comment both show the "none" icon.
                            Case DGC_TSOM_Comment.Index
                                Dim slocalcom As String = oRow.Item(TSOperation_Fields.TSO_Comment).ToString
                                If slocalcom <> String.Empty Then
                                    e.Value = oIcon.ImageList_item.Images(BddMod.oIcon_TS_Comment)
                                Else
                                    e.Value = oIcon.ImageList_item.Images(BddMod.oIcon_None)
                                End If
                            ' The icon depends only on the account being the Twinner account, not
                            ' on any comment text.
                            Case DGC_TSOM_Privatecomment.Index
                                If CInt(oRow.Item(TSOperation_Fields.TSO_w_Account_Id)) = CInt(TSAccount.TS_Account_Twinner) Then
                                    e.Value = oIcon.ImageList_item.Images(BddMod.oIcon_TS_PrivateComment_Deposit)
                                Else
                                    e.Value = oIcon.ImageList_item.Images(BddMod.oIcon_None)
                                End If
                            ' The stored status integer picks the icon. Any status not listed
                            ' below, such as canceled or refunded, falls to the "none" icon.
                            Case DGC_TSOM_Status.Index
                                Dim nStatus As TSStatus = CInt(oRow.Item(TSOperation_Fields.TSO_Status))
                                Select Case nStatus
                                    ' Conciliated rows use TSO_r_Checkbox as a tri-state: null
                                    ' gives no icon, True gives CheckYes and False gives CheckNo.
                                    Case TSStatus.TS_Conciliate
                                        If oRow.Item(TSOperation_Fields.TSO_r_Checkbox) IsNot DBNull.Value Then
                                            If CBool(oRow.Item(TSOperation_Fields.TSO_r_Checkbox)) = True Then
                                                e.Value = oIcon.ImageList_item.Images(BddMod.oIcon_TS_CheckYes)
                                            Else
                                                e.Value = oIcon.ImageList_item.Images(BddMod.oIcon_TS_CheckNo)
                                            End If
                                        Else
                                            e.Value = oIcon.ImageList_item.Images(BddMod.oIcon_None)
                                        End If
                                    ' For referenced rows the icon depends on the kind. A kind
                                    ' other than transfer, deposit or plafond sets no value, so
                                    ' the cell stays empty.
                                    Case TSStatus.TS_Referenced
                                        Select Case CType(oRow.Item(TSOperation_Fields.TSO_Kind), TSKind)
                                            Case TSKind.TS_Transfert, TSKind.TS_Deposit
                                                ' The deferred date is compared with today. A date
                                                ' of tomorrow shows the "add" calendar icon, while
                                                ' today or any earlier day shows the "moins" icon.
                                                If oRow.Item(TSOperation_Fields.TSO_r_DateDeff) IsNot DBNull.Value Then
                                                    If CDate(oRow.Item(TSOperation_Fields.TSO_r_DateDeff)) > Date.Today Then
                                                        e.Value = oIcon.ImageList_item.Images(BddMod.oIcon_calendarblack_add)
                                                    Else
                                                        e.Value = oIcon.ImageList_item.Images(BddMod.oIcon_calendarblack_moins)
                                                    End If
                                                Else
                                                    e.Value = oIcon.ImageList_item.Images(BddMod.oIcon_None)
                                                End If
                                            ' Only whether TSO_r_Checkbox_depo is null matters
                                            ' here; its actual value is never read.
                                            Case TSKind.TS_Plafond
                                                If oRow.Item(TSOperation_Fields.TSO_r_Checkbox_depo) IsNot DBNull.Value Then
                                                    e.Value = oIcon.ImageList_item.Images(BddMod.oIcon_checkbox_loop)
                                                Else
                                                    e.Value = oIcon.ImageList_item.Images(BddMod.oIcon_None)
                                                End If
                                        End Select
                                    Case TSStatus.TS_Pointed
                                        e.Value = oIcon.ImageList_item.Images(BddMod.oIcon_checkbox_blue)
                                    Case TSStatus.TS_WaitingRefund
                                        e.Value = oIcon.ImageList_item.Images(BddMod.oIcon_MoneyBack)
                                    Case TSStatus.TS_Void
                                        e.Value = oIcon.ImageList_item.Images(BddMod.oIcon_Void)
                                    Case TSStatus.TS_WaitingInvoice
                                        e.Value = oIcon.ImageList_item.Images(BddMod.oIcon_Bill_Yellow)
                                    Case TSStatus.TS_BilledSolo
                                        e.Value = oIcon.ImageList_item.Images(BddMod.oIcon_Bill_Green)
                                    Case TSStatus.TS_BilledTwinner
                                        e.Value = oIcon.ImageList_item.Images(BddMod.oIcon_Bill_Orange)
                                    Case Else
                                        e.Value = oIcon.ImageList_item.Images(BddMod.oIcon_None)
                                End Select
                            Case DGC_TSOM_Modified.Index
                                ' Shows the imported flag as plain text through ToString, so a
                                ' null value shows as empty.
                                e.Value = oRow.Item(TSOperation_Fields.TSO_IsRowImported).ToString
                            Case DGC_TSOM_Reference.Index
                                e.Value = oRow.Item(TSOperation_Fields.TSO_Reference).ToString
                            Case DGC_TSOM_Titre.Index
                                ' Shows the status as text through Get_TSOStatus, whereas the
                                ' Status column shows it as an icon.
                                e.Value = BddMod.Get_TSOStatus(CInt(oRow.Item(TSOperation_Fields.TSO_Status)))
                            Case DGC_TSOM_DateOpe.Index
                                ' Rows in a final or billing status show the date only. Other
                                ' statuses show date plus time for the Twinner account, for
                                ' example "date time", and date only for every other account.
                                Dim nStatus As TSStatus = CInt(oRow.Item(TSOperation_Fields.TSO_Status))
                                Select Case nStatus
                                    Case TSStatus.TS_Pointed, TSStatus.TS_WaitingRefund, TSStatus.TS_WaitingInvoice, TSStatus.TS_Void, TSStatus.TS_BilledTwinner, TSStatus.TS_BilledSolo
                                        e.Value = CDate(oRow.Item(TSOperation_Fields.TSO_DateOperation)).ToShortDateString
                                    Case Else
                                        If CInt(oRow.Item(TSOperation_Fields.TSO_w_Account_Id)) = CInt(TSAccount.TS_Account_Twinner) Then
                                            e.Value = CDate(oRow.Item(TSOperation_Fields.TSO_DateOperation)).ToShortDateString & BddMod.SpaceEx(1) & CDate(oRow.Item(TSOperation_Fields.TSO_DateOperation)).ToShortTimeString
                                        Else
                                            e.Value = CDate(oRow.Item(TSOperation_Fields.TSO_DateOperation)).ToShortDateString
                                        End If
                                End Select
                            Case DGC_TSOM_Kind.Index
                                e.Value = BddMod.Get_TSOKind(CType(oRow.Item(TSOperation_Fields.TSO_Kind), TSKind))
                            ' The planned amount is formatted with the row's currency id. Pointed
                            ' rows and referenced plafond rows use the four-argument call; all
                            ' other statuses pass an extra True. CellFormatting later re-signs
                            ' this text for some statuses.
                            Case DGC_TSOM_PlannedAmount.Index

                                ' A null amount leaves the cell empty, and CellFormatting also
                                ' skips the re-signing when this field is null.
                                If oRow.Item(TSOperation_Fields.TSO_w_Amount_OC) IsNot DBNull.Value Then
                                    Select Case CInt(oRow.Item(TSOperation_Fields.TSO_Status))
                                        Case CInt(TSStatus.TS_Pointed)
                                            e.Value = BddMod.FormatNumber_Transaction(oRow.Item(TSOperation_Fields.TSO_w_Amount_OC), CInt(oRow.Item(TSOperation_Fields.TSO_Cur_Id)), 0, True)
                                        Case CInt(TSStatus.TS_Referenced)
                                            If CInt(oRow.Item(TSOperation_Fields.TSO_Kind)) = CInt(TSKind.TS_Plafond) Then
                                                e.Value = BddMod.FormatNumber_Transaction(oRow.Item(TSOperation_Fields.TSO_w_Amount_OC), CInt(oRow.Item(TSOperation_Fields.TSO_Cur_Id)), 0, True)
                                            Else
                                                e.Value = BddMod.FormatNumber_Transaction(oRow.Item(TSOperation_Fields.TSO_w_Amount_OC), CInt(oRow.Item(TSOperation_Fields.TSO_Cur_Id)), 0, True, True)
                                            End If
                                        Case Else
                                            e.Value = BddMod.FormatNumber_Transaction(oRow.Item(TSOperation_Fields.TSO_w_Amount_OC), CInt(oRow.Item(TSOperation_Fields.TSO_Cur_Id)), 0, True, True)
                                    End Select
                                End If
                            ' Formatted with the row's currency id, like the planned amount, but
                            ' always with the four-argument call.
                            Case DGC_TSOM_AmountMoney.Index
                                If oRow.Item(TSOperation_Fields.TSO_w_Amount_GC) IsNot DBNull.Value Then
                                    e.Value = BddMod.FormatNumber_Transaction(oRow.Item(TSOperation_Fields.TSO_w_Amount_GC), CInt(oRow.Item(TSOperation_Fields.TSO_Cur_Id)), 0, True)
                                End If
                            ' The transaction amount has three branches. Pointed rows use the
                            ' fixed arguments 15 and 0 instead of the row's currency fields.
                            ' Waiting-refund rows get a credit or debit label. All other statuses
                            ' use the row's numeric base and decimals.
                            Case DGC_TSOM_Amount.Index
                                If oRow.Item(TSOperation_Fields.TSO_w_Amount_TC) IsNot DBNull.Value Then
                                    Select Case CInt(oRow.Item(TSOperation_Fields.TSO_Status))
                                        Case CInt(TSStatus.TS_Pointed)
                                            e.Value = BddMod.FormatNumber_Transaction(oRow.Item(TSOperation_Fields.TSO_w_Amount_TC), 15, 0, True)
                                        Case CInt(TSStatus.TS_WaitingRefund)
                                            ' TSO_r_Checkbox False labels the amount as credit and
                                            ' True labels it as debit, with two spaces between the
                                            ' amount and the label.
                                            Dim strdebcre As String
                                            If CBool(oRow.Item(TSOperation_Fields.TSO_r_Checkbox)) = False Then
                                                strdebcre = My.Resources.STR_TSOCredit
                                            Else
                                                strdebcre = My.Resources.STR_TSODebit
                                            End If
                                            e.Value = BddMod.FormatNumber_Transaction(oRow.Item(TSOperation_Fields.TSO_w_Amount_TC), 15, 0, True) & BddMod.SpaceEx(2) & strdebcre
                                        Case Else
                                            ' Deposit rows get one space plus the U+26A0 symbol
                                            ' appended after the amount; other kinds get nothing
                                            ' appended.
                                            Dim str_warning As String = String.Empty
                                            If CType(oRow.Item(TSOperation_Fields.TSO_Kind), TSKind) = TSKind.TS_Deposit Then
                                                str_warning = BddMod.SpaceEx(1) & ChrW(&H26A0)
                                            End If
                                            e.Value = BddMod.FormatNumber_Transaction(oRow.Item(TSOperation_Fields.TSO_w_Amount_TC), oRow.Item(TSOperation_Fields.TSO_Cur_NumericBase), oRow.Item(TSOperation_Fields.TSO_Cur_NumericMainDecimal), True) & str_warning
                                    End Select
                                End If
                            ' The TS amount uses the operation's own currency fields, whereas the
                            ' TSB, invoice, mandate and balance columns use the _Bill variants.
                            Case DGC_TSOM_AmountInTS.Index
                                If oRow.Item(TSOperation_Fields.TSO_Amount) IsNot DBNull.Value Then
                                    e.Value = BddMod.FormatNumber_Transaction(oRow.Item(TSOperation_Fields.TSO_Amount), oRow.Item(TSOperation_Fields.TSO_Cur_NumericBase), oRow.Item(TSOperation_Fields.TSO_Cur_NumericMainDecimal), True)
                                End If
                            Case DGC_TSOM_AmountInTSB.Index
                                If oRow.Item(TSOperation_Fields.TSO_AmountInTSB) IsNot DBNull.Value Then
                                    ' Non-plafond rows show the bare amount. Plafond rows prefix
                                    ' it with the STR_TSOPlafond resource text and a space.
                                    If CInt(oRow.Item(TSOperation_Fields.TSO_Kind)) <> CInt(TSKind.TS_Plafond) Then
                                        e.Value = BddMod.FormatNumber_Transaction(oRow.Item(TSOperation_Fields.TSO_AmountInTSB), oRow.Item(TSOperation_Fields.TSO_Cur_NumericBase_Bill), oRow.Item(TSOperation_Fields.TSO_Cur_NumericMainDecimal_Bill), True)
                                    Else
                                        e.Value = BddMod.oRM.GetString("STR_TSOPlafond") & BddMod.SpaceEx(1) & BddMod.FormatNumber_Transaction(oRow.Item(TSOperation_Fields.TSO_AmountInTSB), oRow.Item(TSOperation_Fields.TSO_Cur_NumericBase_Bill), oRow.Item(TSOperation_Fields.TSO_Cur_NumericMainDecimal_Bill), True)
                                    End If
                                End If
                            Case DGC_TSOM_Tier.Index
                                If oRow.Item(TSOperation_Fields.TSO_w_TierName) IsNot DBNull.Value Then
                                    e.Value = oRow.Item(TSOperation_Fields.TSO_w_TierName).ToString
                                End If
                            ' When a discount exists, it is appended in parentheses with fixed
                            ' formatting arguments 2 and 2, for example "amount (discount)".
                            ' Otherwise only the amount is shown.
                            Case DGC_TSOM_InvoiceAmount.Index
                                If oRow.Item(TSOperation_Fields.TSO_w_Inv_Amount) IsNot DBNull.Value Then
                                    If oRow.Item(TSOperation_Fields.TSO_w_Inv_Discount) IsNot DBNull.Value Then
                                        e.Value = BddMod.FormatNumber_Transaction(oRow.Item(TSOperation_Fields.TSO_w_Inv_Amount), oRow.Item(TSOperation_Fields.TSO_Cur_NumericBase_Bill), oRow.Item(TSOperation_Fields.TSO_Cur_NumericMainDecimal_Bill), True) & BddMod.SpaceEx(1) & "(" & BddMod.FormatNumber_Transaction(oRow.Item(TSOperation_Fields.TSO_w_Inv_Discount), 2, 2, True) & ")"
                                    Else
                                        e.Value = BddMod.FormatNumber_Transaction(oRow.Item(TSOperation_Fields.TSO_w_Inv_Amount), oRow.Item(TSOperation_Fields.TSO_Cur_NumericBase_Bill), oRow.Item(TSOperation_Fields.TSO_Cur_NumericMainDecimal_Bill), True)
                                    End If
                                End If
                            Case DGC_TSOM_Mandate.Index
                                If oRow.Item(TSOperation_Fields.TSO_w_B_MandateSold) IsNot DBNull.Value Then
                                    e.Value = BddMod.FormatNumber_Transaction(oRow.Item(TSOperation_Fields.TSO_w_B_MandateSold), oRow.Item(TSOperation_Fields.TSO_Cur_NumericBase_Bill), oRow.Item(TSOperation_Fields.TSO_Cur_NumericMainDecimal_Bill), True)
                                End If
                            Case DGC_TSOM_BalanceCount.Index
                                If oRow.Item(TSOperation_Fields.TSO_w_B_Count) IsNot DBNull.Value Then
                                    e.Value = BddMod.FormatNumber_Transaction(oRow.Item(TSOperation_Fields.TSO_w_B_Count), oRow.Item(TSOperation_Fields.TSO_Cur_NumericBase_Bill), oRow.Item(TSOperation_Fields.TSO_Cur_NumericMainDecimal_Bill), True)
                                End If
                            ' Line, File and Key are returned as integers. The Key cell is what
                            ' CellValuePushed reads back to find the row to update.
                            Case DGC_TSOM_Line.Index
                                e.Value = CInt(oRow.Item(TSOperation_Fields.TSO_Line))
                            Case DGC_TSOM_File.Index
                                e.Value = CInt(oRow.Item(TSOperation_Fields.TSO_File))
                            Case DGC_TSOM_Key.Index
                                e.Value = CInt(oRow.Item(TSOperation_Fields.TSO_Id))
                        End Select
                    End If
                End If
            End If
        Catch ex As Exception
            ' Each failing cell request opens its own dialog showing the message and stack trace,
            ' and the grid continues painting after it closes.
            oMsg.ShowDialog(ex.Message + System.Environment.NewLine + ex.StackTrace, P_EVVOTRA_SOFT, MessageBoxButtons.OK)
        End Try
    End Sub

    ''' <summary>
    ''' Receives values the user commits in virtual mode. Only the Select column is handled; edits
    ''' to any other column are discarded.
    ''' </summary>
    Private Sub DGV_TSOM_CellValuePushed(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellValueEventArgs)
        Try
            If e.RowIndex >= 0 Then
                If e.ColumnIndex = DGC_TSOM_Select.Index Then
                    ' Reading the Key cell raises CellValueNeeded in virtual mode, so nkey is the
                    ' TSO_Id of the TSO_Manual row at the same index. Rows.Find requires a primary
                    ' key on the searched table.
                    Dim oItemValue As Boolean = CBool(e.Value)
                    'get key
                    Dim nkey As Integer = CInt(DGV_TSOM.Rows(e.RowIndex).Cells(DGC_TSOM_Key.Index).Value)
                    'apply on dataset
                    Dim oItemFound As DataRow = oDataSetMain.Tables(TSOperation.TSO_ListPointing).Rows.Find(nkey)
                    ' The update happens only when the key exists in TSO_ListPointing. The same
                    ' key is then looked up in TSO_Manual, so both tables must hold that
                    ' operation.
                    If oItemFound IsNot Nothing Then
                        oItemFound.BeginEdit()
                        oItemFound.Item(TSOperation_Fields.TSO_Selected) = oItemValue
                        oItemFound.EndEdit()
                        ' AcceptChanges marks the row unchanged, so toggling the selection is not
                        ' reported as a pending modification by GetChanges or HasChanges.
                        oItemFound.AcceptChanges()

                        ' The TSO_Manual copy must also change, because CellValueNeeded reads the
                        ' checkbox from this table. Without this, a repaint would revert the
                        ' click.
                        oItemFound = oDataSetMain.Tables(TSOperation.TSO_Manual).Rows.Find(nkey)
                        oItemFound.BeginEdit()
                        oItemFound.Item(TSOperation_Fields.TSO_Selected) = oItemValue
                        oItemFound.EndEdit()
                        oItemFound.AcceptChanges()
                    End If

                End If
            End If
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message + System.Environment.NewLine + ex.StackTrace, P_EVVOTRA_SOFT, MessageBoxButtons.OK)
        End Try
    End Sub

    ''' <summary>
    ''' Applies display styling after CellValueNeeded has supplied e.Value. Only the TSB,
    ''' planned-amount and money columns are touched, and only while no global operation runs.
    ''' </summary>
    Private Sub DGV_TSOM_CellFormatting(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellFormattingEventArgs)
        Try
            If SecurityTSVariable.bGlobalInProgress = False Then
                If e.ColumnIndex = DGC_TSOM_AmountInTSB.Index OrElse e.ColumnIndex = DGC_TSOM_PlannedAmount.Index OrElse e.ColumnIndex = DGC_TSOM_AmountMoney.Index Then
                    If oDataSetMain.Tables(TSOperation.TSO_Manual) IsNot Nothing Then
                        'if row count is inferior to datasource.rows.count
                        If e.RowIndex < oDataSetMain.Tables(TSOperation.TSO_Manual).Rows.Count Then
                            'get the line
                            Dim oRow As DataRow = oDataSetMain.Tables(TSOperation.TSO_Manual).Rows(e.RowIndex)
                            '---------------------------------------------------------------------------------
                            'fill the cell
                            '---------------------------------------------------------------------------------
                            Dim nStatus As TSStatus = CInt(oRow.Item(TSOperation_Fields.TSO_Status))
                            ' Here e.Value is the text produced by CellValueNeeded. CDec converts
                            ' it back to a number so it can be negated and reformatted.
                            If e.ColumnIndex = DGC_TSOM_PlannedAmount.Index Then
                                Dim bchangeForecolor As Boolean = True
                                Select Case nStatus
                                    ' Conciliated and canceled planned amounts are shown negated,
                                    ' and the forecolor helper still runs for them afterwards.
                                    Case TSStatus.TS_Conciliate, TSStatus.TS_Canceled
                                        If oRow.Item(TSOperation_Fields.TSO_w_Amount_OC) IsNot DBNull.Value Then e.Value = BddMod.FormatNumber_Transaction(Decimal.Negate(CDec(e.Value)), oRow.Item(TSOperation_Fields.TSO_Cur_Id), 0, True, True)
                                    ' Refunded amounts are negated as well, but unlike conciliated
                                    ' ones they keep the default forecolor.
                                    Case TSStatus.TS_Refunded
                                        If oRow.Item(TSOperation_Fields.TSO_w_Amount_OC) IsNot DBNull.Value Then e.Value = BddMod.FormatNumber_Transaction(Decimal.Negate(CDec(e.Value)), oRow.Item(TSOperation_Fields.TSO_Cur_Id), 0, True, True)
                                        bchangeForecolor = False
                                    ' Pointed rows, and referenced rows of kind plafond below,
                                    ' keep the default forecolor. Every other status gets
                                    ' DGVFormatting_CellForecolor.
                                    Case TSStatus.TS_Pointed
                                        bchangeForecolor = False
                                    Case TSStatus.TS_Referenced
                                        If CInt(oRow.Item(TSOperation_Fields.TSO_Kind)) = CInt(TSKind.TS_Plafond) Then
                                            bchangeForecolor = False
                                        End If
                                End Select
                                If bchangeForecolor = True Then BddMod.DGVFormatting_CellForecolor(e)
                            End If

                            ' The money-column highlight applies only while the invoice column is
                            ' hidden, and only to Twinner account rows with a non-null amount.
                            If Not DGC_TSOM_Invoice.Visible Then
                                If e.ColumnIndex = DGC_TSOM_AmountMoney.Index Then
                                    If CInt(oRow.Item(TSOperation_Fields.TSO_w_Account_Id)) = CInt(TSAccount.TS_Account_Twinner) Then
                                        If oRow.Item(TSOperation_Fields.TSO_w_Amount_GC) IsNot DBNull.Value Then
                                            ' Referenced rows are highlighted at zero or below,
                                            ' while conciliated rows need a strictly negative
                                            ' amount. An amount of 0 is highlighted for a
                                            ' referenced row but not for a conciliated one.
                                            Select Case nStatus
                                                Case TSStatus.TS_Referenced
                                                    If CDec(oRow.Item(TSOperation_Fields.TSO_w_Amount_GC)) <= 0D Then
                                                        e.CellStyle.BackColor = GesFineColor.ColorGraphLineSelect
                                                    End If
                                                Case TSStatus.TS_Conciliate
                                                    If CDec(oRow.Item(TSOperation_Fields.TSO_w_Amount_GC)) < 0D Then
                                                        e.CellStyle.BackColor = GesFineColor.ColorGraphLineSelect
                                                    End If
                                            End Select
                                        End If
                                    End If
                                End If
                            End If
                            ' The TSB amount column always receives the forecolor helper, whatever
                            ' the row's status or kind.
                            If e.ColumnIndex = DGC_TSOM_AmountInTSB.Index Then BddMod.DGVFormatting_CellForecolor(e)
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            ' Formatting errors are reported the same way as in CellValueNeeded, and e keeps
            ' whatever value and style it had when the exception occurred.
            oMsg.ShowDialog(ex.Message + System.Environment.NewLine + ex.StackTrace, P_EVVOTRA_SOFT, MessageBoxButtons.OK)
        End Try
    End Sub

End Class
