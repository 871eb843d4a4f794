' Handles the Ok button of the buy/sell form: it checks the entry, writes the transaction row,
' then books the linked cash movement on the cash account. Control runs through payment, kind,
' required-field, date and available-quantity checks. Next,
' CtrlDate_SecurityTransactionCurrentAssociated returns the update type that later drives
' AddModify_SecurityTransactionCurrentAssociated. Then price management runs, followed by an
' insert or an SQL update that depends on eFormType, and finally the cash movement. The form-level
' state recTSOSelected, recSecuritySelected, recAccountSelected, recAccountAssociate, oConnection
' and oDataSetMain is read and written along the way. The entry id left in recTSOSelected.iIdTSO
' decides whether the cash step runs.
Imports System.Windows.Forms
Imports GesFineBdd.BddMod
Imports GesFineClass
Imports PluginUIInterface


Partial Public Class F_TSOBuySell
    Inherits System.Windows.Forms.Form

#Region "Ok_Click"

    ''' <summary>
    ''' Validates the entry, then saves it and books the linked cash movement. In FormType.FTAdd
    ''' the transaction is added as a new row. In FormType.FTModify the existing row recTSOSelected.iIdTSO is
    ''' updated. Every failed check jumps to EndProcess, so the closing plugin call still runs.
    ''' </summary>
    Public Sub Ok_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            ' Opening plugin call, paired with the one under EndProcess. Both combine the same
            ' file name with the application folder and pass the same second argument but a
            ' different third one. Only this one passes a message text.
            Run_SubStaticFromPlugin(IO.Path.Combine(My.Application.Info.DirectoryPath, ap(1302231248)), ap(1302231246), ap(1302231081), oRM.GetString(ap(1302231044)), True)

            'Check
            '-----------------------------------------------
            Dim iNb_Payment_Ok As Integer = 0
            ' The operator's value goes through CInt before ToString, so an empty selection
            ' becomes "0" rather than an empty string. Later code compares iNb_Payment_Ok with 0
            ' and 1, so it is treated as a count that this call fills in.
            Dim oTSPayment_Ok As TSPayment = Get_TSOPaymentDefault(CInt(cbx_Operator.SelectedValue).ToString, iNb_Payment_Ok)
            Dim oTSPayment_Take As TSPayment
            ' The payment type comes from cbx_secexch only when checkStop is ticked. Otherwise the
            ' entry is taken as a cash payment.
            If checkStop.Checked Then
                oTSPayment_Take = CType(cbx_secexch.SelectedValue, TSPayment)
            Else
                oTSPayment_Take = TSPayment.Cash
            End If
            Dim bCheck_Ok As Boolean = True
            ' In add mode, any existing default payment other than None must equal the chosen one.
            ' In modify mode, a mismatch is refused only when the count is above 1. Example:
            ' default Cash, chosen MarginCall, count 1: an add is refused, an edit passes.
            If eFormType = FormType.FTAdd Then
                If oTSPayment_Take <> oTSPayment_Ok Then
                    If oTSPayment_Ok <> TSPayment.None Then
                        bCheck_Ok = False
                    End If
                End If
            Else
                If oTSPayment_Take <> oTSPayment_Ok Then
                    If oTSPayment_Ok <> TSPayment.None Then
                        If iNb_Payment_Ok > 1 Then
                            bCheck_Ok = False
                        End If
                    End If
                End If
            End If
            If bCheck_Ok = False Then
                ' Only the Cash and MarginCall defaults have a message here. Any other refused
                ' default leaves without a dialog.
                Select Case oTSPayment_Ok
                    Case TSPayment.Cash
                        oMsg.ShowDialog(oRM.GetString(ap(1302230089)), oRM.GetString(ap(1302231135)), MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                    Case TSPayment.MarginCall
                        oMsg.ShowDialog(oRM.GetString(ap(1302230952)), oRM.GetString(ap(1302231135)), MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                End Select
                GoTo EndProcess
            End If

            ' The default kind is looked up from the selected security's id. CInt turns an empty
            ' selection into 0.
            Dim oTSKind_Ok As TSKind = Get_TSOKindDefault(CInt(cbx_ItemType.SelectedValue))
            Dim oTSKind_Buy As TSKind = CType(cbx_OrderType.SelectedValue, TSKind)
            ' CashSpent is compared as Cash. If the security's default kind is Cash, a CashSpent
            ' entry passes this check, while an Option entry is refused.
            If oTSKind_Buy = TSKind.CashSpent Then
                oTSKind_Buy = TSKind.Cash
            End If
            ' A default of None accepts any kind.
            If oTSKind_Buy <> oTSKind_Ok AndAlso oTSKind_Ok <> TSKind.None Then
                oMsg.ShowDialog(oRM.GetString(ap(1302231956)), oRM.GetString(ap(1302231135)), MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                GoTo EndProcess
            End If

            'Construction du mouvement
            '-----------------------------------------------
            Dim oTSKind_Info As TSKind = CType(cbx_OrderType.SelectedValue, TSKind)
            Dim oTSStatus_Info As TSStatus
            Dim dc_Amount_Info As Decimal
            ' Sells store a positive amount and buys a negative one, whatever sign was typed. For
            ' example, 150 or -150 becomes 150 on a sell and -150 on a buy. This signed value is
            ' what the cash movement later receives.
            If RadioSell.Checked Then
                oTSStatus_Info = TSStatus.Sell
                dc_Amount_Info = Math.Abs(nud_stpprice.Value)
            Else
                oTSStatus_Info = TSStatus.Buy
                dc_Amount_Info = Math.Abs(nud_stpprice.Value) * -1
            End If

            'Check
            '-----------------------------------------------
            Dim bControl_Ok As Boolean = False
            Dim dc_Option As Decimal
            ' Every kind requires an operator and quantities above zero in udc_totalqty and
            ' udc_iceberg. Option buys also need udc_displayqty above zero. Cash and Option sells
            ' also need a cbx_tifexpiration choice. CashSpent ignores the buy/sell choice for this
            ' check. Each failing branch shows its own message and leaves bControl_Ok False.
            Select Case oTSKind_Info
                Case TSKind.Cash
                    If oTSStatus_Info = TSStatus.Buy Then
                        If cbx_Operator.SelectedIndex >= 0 AndAlso udc_totalqty.Value > 0 AndAlso udc_iceberg.Value > 0 Then
                            bControl_Ok = True
                        Else
                            oMsg.ShowDialog(oRM.GetString(ap(1302228397)), oRM.GetString(ap(1302231135)), MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                        End If
                    Else
                        If cbx_Operator.SelectedIndex >= 0 AndAlso udc_totalqty.Value > 0 AndAlso udc_iceberg.Value > 0 AndAlso cbx_tifexpiration.SelectedIndex >= 0 Then
                            bControl_Ok = True
                        Else
                            oMsg.ShowDialog(oRM.GetString(ap(1302228364)), oRM.GetString(ap(1302231135)), MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                        End If
                    End If
                Case TSKind.Option
                    ' The counter is reset so the nominal lookup below fills it afresh, instead of
                    ' keeping the payment count from earlier.
                    iNb_Payment_Ok = 0
                    ' The existing nominal of the security is kept in dc_Option. On a sell it is
                    ' stored as the entry's option value in both add and modify.
                    dc_Option = Get_TSONominalDefault(recSecuritySelected.iIdSecurity, iNb_Payment_Ok)
                    If oTSStatus_Info = TSStatus.Buy Then
                        If cbx_Operator.SelectedIndex >= 0 AndAlso udc_totalqty.Value > 0 AndAlso udc_iceberg.Value > 0 AndAlso udc_displayqty.Value > 0 Then
                            bControl_Ok = True
                        Else
                            oMsg.ShowDialog(oRM.GetString(ap(1302228459)), oRM.GetString(ap(1302231135)), MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                        End If
                    Else
                        If cbx_Operator.SelectedIndex >= 0 AndAlso udc_totalqty.Value > 0 AndAlso udc_iceberg.Value > 0 AndAlso cbx_tifexpiration.SelectedIndex >= 0 Then
                            bControl_Ok = True
                        Else
                            oMsg.ShowDialog(oRM.GetString(ap(1302228426)), oRM.GetString(ap(1302231135)), MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                        End If
                    End If
                    ' On an Option buy, a new nominal different from a nonzero existing one is
                    ' refused once other entries exist: more than 0 in add, more than 1 in modify.
                    ' Example: existing 100, entered 50, count 1: an add is refused, an edit
                    ' passes. An existing nominal of 0 accepts any value.
                    If bControl_Ok Then
                        If oTSStatus_Info = TSStatus.Buy Then
                            If dc_Option <> udc_displayqty.Value Then
                                If dc_Option <> 0 Then
                                    If (iNb_Payment_Ok > 0 AndAlso eFormType = FormType.FTAdd) OrElse (iNb_Payment_Ok > 1 AndAlso eFormType = FormType.FTModify) Then
                                        bControl_Ok = False
                                        Dim sMessageSpecific As String = oRM.GetString(ap(1302228265))
                                        oMsg.ShowDialog(sMessageSpecific, oRM.GetString(ap(1302231135)), MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                                    End If
                                End If
                            End If
                        End If
                    End If
                Case TSKind.CashSpent
                    If cbx_Operator.SelectedIndex >= 0 AndAlso udc_totalqty.Value > 0 AndAlso udc_iceberg.Value > 0 Then
                        bControl_Ok = True
                    Else
                        oMsg.ShowDialog(oRM.GetString(ap(1302228232)), oRM.GetString(ap(1302231135)), MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                    End If
            End Select
            ' Any failed required-field check skips every write.
            If bControl_Ok = False Then
                GoTo EndProcess
            End If

            ' For Cash and Option entries with checkStop ticked, DateStop may not fall before the
            ' expiration date. The same day is accepted.
            If oTSKind_Info <> TSKind.CashSpent AndAlso checkStop.Checked Then
                If DateStop.Value.Date < dtp_expiration.Value.Date Then
                    oMsg.ShowDialog(oRM.GetString(ap(1302228311)), oRM.GetString(ap(1302231135)), MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                    GoTo EndProcess
                End If
            End If

            ' The good-till date must be strictly later than the expiration date, so an equal date
            ' is refused. The message depends on the kind.
            If dtp_GoodTil.Checked Then
                If dtp_GoodTil.Value.Date <= dtp_expiration.Value.Date Then
                    Select Case oTSKind_Info
                        Case TSKind.Cash, TSKind.Option
                            oMsg.ShowDialog(oRM.GetString(ap(1302228302)), oRM.GetString(ap(1302231135)), MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                        Case TSKind.CashSpent
                            oMsg.ShowDialog(oRM.GetString(ap(1302228141)), oRM.GetString(ap(1302231135)), MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                    End Select
                    GoTo EndProcess
                End If
            End If

            Dim bControl_Available_Ok As Boolean = False
            Dim dc_OptionAvailable As Decimal
            ' Buys skip the quantity check. dc_OptionAvailable then stays 0, but it is never shown
            ' because the buy passes.
            If oTSStatus_Info = TSStatus.Buy Then
                bControl_Available_Ok = True
            Else
                Dim iId_Security As Integer = CInt(cbx_ItemType.SelectedValue)
                Dim iId_Account As Integer = CInt(cbx_Operator.SelectedValue)
                Dim dtDate As Date = dtp_expiration.Value
                Dim dc_Value_Total As Decimal = 0
                Dim dc_Amount_Total As Decimal = 0
                Dim dc_Price_Total As Decimal = 0
                Dim dic_Values As Dictionary(Of Date, Decimal) = Nothing
                ' The security, the account and the expiration date are passed with two fixed
                ' flags. Of the values the call fills in, only dc_OptionAvailable is used here.
                Get_TSOCalculValueTotal(iId_Security, iId_Account, dtDate, True, False, dc_Value_Total, dc_OptionAvailable, dc_Amount_Total, dc_Price_Total, dic_Values)

                ' In add mode the entered quantity must not exceed what is available. Example: 6
                ' available, 6 entered passes, 7 entered is refused.
                If eFormType = FormType.FTAdd Then
                    If dc_OptionAvailable - udc_totalqty.Value >= 0 Then
                        bControl_Available_Ok = True
                    End If
                Else
                    ' When editing, recTSOSelected.dcNb, the quantity stored on the row being edited, is added
                    ' back. With 6 available, 4 on the edited row and 10 entered, 6 + 4 - 10 = 0
                    ' passes, while 11 is refused.
                    If dc_OptionAvailable + recTSOSelected.dcNb - udc_totalqty.Value >= 0 Then
                        bControl_Available_Ok = True
                    End If
                End If
                ' A cash-kind sell paid by MarginCall is accepted even when the quantity exceeds
                ' what is available.
                If bControl_Available_Ok = False Then
                    If oTSPayment_Take = TSPayment.MarginCall AndAlso oTSKind_Info = TSKind.Cash Then
                        bControl_Available_Ok = True
                    End If
                End If
            End If
            ' The message is filled with the expiration date in the picker's own custom format and
            ' the available quantity. In modify mode the edited row's dcNb is added, so the figure
            ' shown is the same one the check used.
            If bControl_Available_Ok = False Then
                If eFormType = FormType.FTAdd Then
                    oMsg.ShowDialog(String.Format(oRM.GetString(ap(1302228108)), dtp_expiration.Value.ToString(dtp_expiration.CustomFormat), dc_OptionAvailable), oRM.GetString(ap(1302231135)), MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                Else
                    oMsg.ShowDialog(String.Format(oRM.GetString(ap(1302228108)), dtp_expiration.Value.ToString(dtp_expiration.CustomFormat), (dc_OptionAvailable + recTSOSelected.dcNb)), oRM.GetString(ap(1302231135)), MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                End If
                GoTo EndProcess
            End If

            'Insert le mouvement
            '-----------------------------------------------
            ' Recupération des données barre de compte
            '-----------------------------------------------
            Dim accountHolderCurrent As New AccountHolder

            ' Picks the cash account that receives the movement: recAccountAssociate when recAccountSelected is of kind
            ' CurrentSecurity, otherwise recAccountSelected.
            If recAccountSelected.Kind = AType.CurrentSecurity Then
                accountHolderCurrent = recAccountAssociate
            Else
                accountHolderCurrent = recAccountSelected
            End If
            ' The pivot date is the stop date when checkStop is ticked, otherwise the expiration
            ' date. It becomes dDateReceipt for Cash and Option entries and is passed to both
            ' cash-movement calls.
            Dim dDate_Pivot As Date
            If checkStop.Checked Then
                dDate_Pivot = DateStop.Value.Date
            Else
                dDate_Pivot = dtp_expiration.Value.Date
            End If
            ' Nothing gives the enum its zero value. The date check below sets the value that
            ' later decides whether a cash movement is booked. A False result leaves before any
            ' row is written.
            Dim enumUpdateType As UpdateType = Nothing
            If CtrlDate_SecurityTransactionCurrentAssociated(eFormType, enumUpdateType, recTSOSelected, accountHolderCurrent, dDate_Pivot, nud_stpprice.Value) = False Then
                GoTo EndProcess
            End If

            ' Processes pending window messages before the writes start.
            Application.DoEvents()

            '---------------------------------------------
            '------------ PRICE MANAGEMENT ---------------
            '---------------------------------------------
            Add_PriceAndCurrencyToTS(recSecuritySelected, oTSStatus_Info, CType(cbx_OrderType.SelectedValue, TSKind), dtp_expiration.Value.Date, udc_iceberg.Value, True, True)

            Dim sAmount As String
            ' The amount uses the cash account's decimals when its currency matches the
            ' security's, otherwise recAccountSelected's decimals.
            If accountHolderCurrent.stCurrency = recSecuritySelected.stCurrency Then
                sAmount = FormatNumber_Transaction(nud_stpprice.Value, accountHolderCurrent.iNbDecimalMax, accountHolderCurrent.iNbDecimalDisplay, True, False)
            Else
                sAmount = FormatNumber_Transaction(nud_stpprice.Value, recAccountSelected.iNbDecimalMax, recAccountSelected.iNbDecimalDisplay, True, False)
            End If
            Dim sNb As String
            Dim sPrice As String

            ' The quantity text uses the security's maximum decimals with 0 display decimals, and
            ' the price text uses the security's price decimals. Both strings feed only the
            ' summary label and the cash-movement text.
            sNb = FormatNumber_Transaction(udc_totalqty.Value, recSecuritySelected.iDecimalMaxSecurity, 0, True, False)
            sPrice = FormatNumber_Transaction(udc_iceberg.Value, recSecuritySelected.iDecimalMaxPrice, recSecuritySelected.iDecimalDisplayPrice, True, False)

            '---------------------------------------------
            '------------ FORMTYPE MANAGEMENT ------------
            '---------------------------------------------
            Select Case eFormType
                Case FormType.FTAdd
                    ' In add mode the shared record recTSOSelected is filled from the controls.
                    ' Add_SecurityTransactionOrigin then receives it, and the cash step reads it
                    ' afterwards.
                    recTSOSelected.iIdSecurity = CInt(cbx_ItemType.SelectedValue)
                    recTSOSelected.iIdAccount = CInt(cbx_Operator.SelectedValue)
                    recTSOSelected.oStatus = oTSStatus_Info
                    recTSOSelected.oKind = CType(cbx_OrderType.SelectedValue, TSKind)
                    recTSOSelected.dDate = dtp_expiration.Value
                    recTSOSelected.oTSPayment = oTSPayment_Take
                    recTSOSelected.dcNb = udc_totalqty.Value

                    ' The field values differ by kind. CashSpent gets no receipt date, an amount
                    ' of 0 and an option value equal to udc_iceberg. Option takes its accrued
                    ' interest from udc_price and its option value from udc_displayqty on a buy or
                    ' from the existing nominal on a sell. Cash gets 0 for both.
                    Select Case oTSKind_Info
                        Case TSKind.Cash
                            recTSOSelected.dDateReceipt = dDate_Pivot
                            recTSOSelected.dcValue = udc_iceberg.Value
                            recTSOSelected.dcAmount = dc_Amount_Info
                            recTSOSelected.dcOption = 0
                            recTSOSelected.dcAccruedInterest = 0
                        Case TSKind.Option
                            recTSOSelected.dDateReceipt = dDate_Pivot
                            recTSOSelected.dcValue = udc_iceberg.Value
                            recTSOSelected.dcAmount = dc_Amount_Info
                            If oTSStatus_Info = TSStatus.Buy Then
                                recTSOSelected.dcOption = udc_displayqty.Value
                            Else
                                recTSOSelected.dcOption = dc_Option
                            End If
                            recTSOSelected.dcAccruedInterest = udc_price.Value
                        Case TSKind.CashSpent
                            recTSOSelected.dDateReceipt = Nothing
                            recTSOSelected.dcValue = udc_iceberg.Value
                            recTSOSelected.dcAmount = 0
                            recTSOSelected.dcOption = udc_iceberg.Value
                            recTSOSelected.dcAccruedInterest = 0
                    End Select

                    ' On a buy, a checked good-till date goes to dDateAvailable for Cash and
                    ' Option, and to dDateExpiry for CashSpent. An unchecked box leaves Nothing.
                    ' Sells clear both dates and take bSellOption from cbx_tifexpiration's value
                    ' through CBool.
                    If oTSStatus_Info = TSStatus.Buy Then
                        If recTSOSelected.oKind <> TSKind.CashSpent Then
                            If dtp_GoodTil.Checked Then
                                recTSOSelected.dDateAvailable = dtp_GoodTil.Value.Date
                            Else
                                recTSOSelected.dDateAvailable = Nothing
                            End If
                            recTSOSelected.dDateExpiry = Nothing
                        Else
                            If dtp_GoodTil.Checked Then
                                recTSOSelected.dDateExpiry = dtp_GoodTil.Value.Date
                            Else
                                recTSOSelected.dDateExpiry = Nothing
                            End If
                            recTSOSelected.dDateAvailable = Nothing
                        End If
                        recTSOSelected.bSellOption = False
                    Else
                        recTSOSelected.dDateAvailable = Nothing
                        recTSOSelected.dDateExpiry = Nothing
                        recTSOSelected.bSellOption = CBool(cbx_tifexpiration.SelectedValue)
                    End If
                    recTSOSelected.stNoteDecrypted = tbx_ref.Text.Trim
                    ' An empty query text means nothing is executed. In that case the label is not
                    ' updated and recTSOSelected.iIdTSO is not changed here.
                    Dim sQuery As String = Add_SecurityTransactionOrigin(recTSOSelected, False)
                    Dim sMsgError As String = String.Empty

                    If sQuery <> String.Empty Then
                        ' sMsgError receives the error text that the failure dialog shows.
                        Dim bExecuteRequest_Ok As Boolean = ExecuteSQLNonQuery(sQuery, oConnection, True, False, True, Nothing, sMsgError)
                        If bExecuteRequest_Ok Then
                            recTSOSelected.bNeedUpdateData = True
                            ' The new entry's id is read back through Get_IdMaxTableNoInDataset.
                            ' The security and account ids are passed with two column names. The
                            ' cash step later needs an id above 0.
                            recTSOSelected.iIdTSO = Get_IdMaxTableNoInDataset(ap(1302231824), New Integer() {recTSOSelected.iIdSecurity, recTSOSelected.iIdAccount}, New String() {ap(1302231811), ap(1302231816)}, ap(1302231933), oConnection, oDataSetMain)
                            ' A note row is added to the dataset only when the note is not empty.
                            ' AcceptChanges leaves the row unchanged, so it is not taken as a
                            ' pending edit.
                            If recTSOSelected.stNoteDecrypted <> String.Empty Then
                                oDataSetMain.Tables(ap(1302231919)).Rows.Add(recTSOSelected.iIdTSO, recTSOSelected.iIdAccount, recTSOSelected.stNoteDecrypted)
                                oDataSetMain.Tables(ap(1302231919)).AcceptChanges()
                            End If

                            Dim sSpace, sSpace2 As String
                            sSpace = String.Empty
                            sSpace2 = String.Empty
                            ' The two label prefixes depend on status and kind. A sell has no
                            ' CashSpent case, so sSpace2 stays empty there.
                            Select Case oTSStatus_Info
                                Case TSStatus.Buy
                                    If oTSKind_Info <> TSKind.CashSpent Then
                                        sSpace = oRM.GetString(ap(1302228203))
                                        Select Case oTSKind_Info
                                            Case TSKind.Cash
                                                sSpace2 = oRM.GetString(ap(1302228168))
                                            Case TSKind.Option
                                                sSpace2 = oRM.GetString(ap(1302227985))
                                        End Select
                                    Else
                                        sSpace = oRM.GetString(ap(1302228089))
                                        sSpace2 = oRM.GetString(ap(1302228035))
                                    End If
                                Case TSStatus.Sell
                                    sSpace = oRM.GetString(ap(1302228898))
                                    Select Case oTSKind_Info
                                        Case TSKind.Cash
                                            sSpace2 = oRM.GetString(ap(1302228878))
                                        Case TSKind.Option
                                            sSpace2 = oRM.GetString(ap(1302228950))
                                    End Select
                            End Select

                            ' The Cash and Option summaries are built from the same parts. The
                            ' CashSpent summary leaves out the amount and uses a different
                            ' quantity caption. The label is then passed to
                            ' Presentation_LastDataAdd.
                            Select Case oTSKind_Info
                                Case TSKind.Cash
                                    Label3.Text = sSpace + SpaceEx(2) + cbx_Operator.Text + SpaceEx(2) + oRM.GetString(ap(1302228797)) + SpaceEx(1) + sAmount + SpaceEx(1) + recSecuritySelected.stCurrency + SpaceEx(2) + oRM.GetString(ap(1302228783)) + SpaceEx(1) + dtp_expiration.Value.ToShortDateString + Environment.NewLine + oRM.GetString(ap(1302231360)) + ap(1302231719) + sNb + SpaceEx(2) + recSecuritySelected.stName + Environment.NewLine + sSpace2 + ap(1302231719) + sPrice
                                Case TSKind.Option
                                    Label3.Text = sSpace + SpaceEx(2) + cbx_Operator.Text + SpaceEx(2) + oRM.GetString(ap(1302228797)) + SpaceEx(1) + sAmount + SpaceEx(1) + recSecuritySelected.stCurrency + SpaceEx(2) + oRM.GetString(ap(1302228783)) + SpaceEx(1) + dtp_expiration.Value.ToShortDateString + Environment.NewLine + oRM.GetString(ap(1302231360)) + ap(1302231719) + sNb + SpaceEx(2) + recSecuritySelected.stName + Environment.NewLine + sSpace2 + ap(1302231719) + sPrice
                                Case TSKind.CashSpent
                                    Label3.Text = sSpace + SpaceEx(2) + cbx_Operator.Text + SpaceEx(2) + oRM.GetString(ap(1302228783)) + SpaceEx(1) + dtp_expiration.Value.ToShortDateString + Environment.NewLine + oRM.GetString(ap(1302228753)) + ap(1302231719) + sNb + SpaceEx(2) + recSecuritySelected.stName + Environment.NewLine + sSpace2 + ap(1302231719) + sPrice
                            End Select

                            Presentation_LastDataAdd(Label3)
                        Else
                            ' Setting the id to 0 on failure stops the cash movement from being
                            ' booked further down.
                            recTSOSelected.iIdTSO = 0
                            oMsg.ShowDialog(oRM.GetString(ap(1302231724)) + Environment.NewLine + Environment.NewLine + sMsgError, ap(1302231704), MessageBoxButtons.OK, MessageBoxIcon.Error)
                        End If
                    End If
                ' In modify mode only iIdSecurity is copied into the record. Every other value
                ' goes straight into the SQL text built below. The checks that follow read
                ' recTSOSelected.oKind, which is the kind stored on the record rather than the
                ' kind now selected.
                Case FormType.FTModify
                    recTSOSelected.iIdSecurity = CInt(cbx_ItemType.SelectedValue)
                    Dim bAllowDeleteMessage As Boolean = False
                    ' Both date parameters start with the same value. A parameter is replaced by
                    ' the quoted, formatted good-till date only when that box is ticked and the
                    ' stored kind matches its branch.
                    Dim sParamDateAvailableUpdate As String = ap(1302231794)
                    Dim sParamDateExpiryUpdate As String = ap(1302231794)
                    If oTSStatus_Info = TSStatus.Buy Then
                        If recTSOSelected.oKind <> TSKind.CashSpent Then
                            If dtp_GoodTil.Checked Then
                                sParamDateAvailableUpdate = ap(1302231690) + FormatDate_DateToBdd(dtp_GoodTil.Value) + ap(1302231690)
                            End If
                        Else
                            If dtp_GoodTil.Checked Then
                                sParamDateExpiryUpdate = ap(1302231690) + FormatDate_DateToBdd(dtp_GoodTil.Value) + ap(1302231690)
                            End If
                        End If
                    Else
                        ' Only sells take the flag from cbx_tifexpiration. Buys keep False.
                        bAllowDeleteMessage = CBool(cbx_tifexpiration.SelectedValue)
                    End If
                    Dim sNoteMSG_UpdateTSMessage As Object = System.DBNull.Value
                    Dim sParamNoteMSG_UPdate As String
                    ' A non-empty note is encrypted with an EncryptData object built from two
                    ' Get_StringId values, the second keyed on the operator id. The encrypted text
                    ' is quoted for the query. The plain trimmed text is kept for the dataset row.
                    ' An empty note sends the same value used for unset dates and keeps DBNull.
                    If tbx_ref.Text.Trim <> String.Empty Then
                        Dim Sys_ctrlencrypt As New GesFineClass.EncryptData(Get_StringId(0, Integer.MaxValue), Get_StringId(CInt(cbx_Operator.SelectedValue), Integer.MaxValue))
                        sParamNoteMSG_UPdate = ap(1302231690) + Sys_ctrlencrypt.EncryptData(tbx_ref.Text.Trim) + ap(1302231690)
                        sNoteMSG_UpdateTSMessage = tbx_ref.Text.Trim
                    Else
                        sParamNoteMSG_UPdate = ap(1302231794)
                    End If
                    Dim sQuery As String = String.Empty
                    ' Each kind builds its own update text, ending with the entry's iIdTSO.
                    ' Decimal values use InvariantCulture, so the decimal separator does not
                    ' follow the user's culture. CashSpent forces Buy status and Cash payment and
                    ' leaves out the pivot date and the amount. It also uses the expiry parameter
                    ' instead of the available date and sends False for the flag.
                    Select Case oTSKind_Info
                        Case TSKind.Cash
                            sQuery = ap(1302231783) + CInt(cbx_ItemType.SelectedValue).ToString + ap(1302231750) + CInt(cbx_Operator.SelectedValue).ToString + ap(1302231606) + CInt(oTSStatus_Info).ToString + ap(1302231591) + CInt(oTSPayment_Take).ToString + ap(1302228862) + FormatDate_TimeToBdd(dtp_expiration.Value) + ap(1302228832) + FormatDate_DateToBdd(dDate_Pivot) + ap(1302231562) + udc_totalqty.Value.ToString(System.Globalization.CultureInfo.InvariantCulture) + ap(1302228831) + udc_iceberg.Value.ToString(System.Globalization.CultureInfo.InvariantCulture) + ap(1302231673) + dc_Amount_Info.ToString(System.Globalization.CultureInfo.InvariantCulture) + ap(1302231657) + CInt(TSKind.Cash).ToString + ap(1302231642) + sParamNoteMSG_UPdate + ap(1302228815) + sParamDateAvailableUpdate + ap(1302228631) + Get_BoolToSQL(bAllowDeleteMessage) + ap(1302230524) + recTSOSelected.iIdTSO.ToString + ap(1302230471)
                        Case TSKind.Option
                            Dim dcOption As Decimal
                            If oTSStatus_Info = TSStatus.Buy Then
                                dcOption = udc_displayqty.Value
                            Else
                                dcOption = dc_Option
                            End If
                            Dim sParamTh_Accrued As String
                            ' An accrued interest of 0 or less is sent as the unset value rather
                            ' than as a number.
                            If udc_price.Value > 0 Then
                                Dim dc_Th_AccruedInterest As Decimal = udc_price.Value
                                sParamTh_Accrued = dc_Th_AccruedInterest.ToString(System.Globalization.CultureInfo.InvariantCulture)
                            Else
                                sParamTh_Accrued = ap(1302231794)
                            End If
                            sQuery = ap(1302231783) + CInt(cbx_ItemType.SelectedValue).ToString + ap(1302231750) + CInt(cbx_Operator.SelectedValue).ToString + ap(1302231606) + CInt(oTSStatus_Info).ToString + ap(1302231591) + CInt(oTSPayment_Take).ToString + ap(1302228862) + FormatDate_TimeToBdd(dtp_expiration.Value) + ap(1302228832) + FormatDate_DateToBdd(dDate_Pivot) + ap(1302231562) + udc_totalqty.Value.ToString(System.Globalization.CultureInfo.InvariantCulture) + ap(1302228831) + udc_iceberg.Value.ToString(System.Globalization.CultureInfo.InvariantCulture) + ap(1302231673) + dc_Amount_Info.ToString(System.Globalization.CultureInfo.InvariantCulture) + ap(1302231657) + CInt(TSKind.Option).ToString + ap(1302228618) + dcOption.ToString(System.Globalization.CultureInfo.InvariantCulture) + ap(1302228731) + sParamTh_Accrued + ap(1302231642) + sParamNoteMSG_UPdate + ap(1302228715) + sParamDateAvailableUpdate + ap(1302228631) + Get_BoolToSQL(bAllowDeleteMessage) + ap(1302230524) + recTSOSelected.iIdTSO.ToString + ap(1302230471)
                        Case TSKind.CashSpent
                            sQuery = ap(1302231783) + CInt(cbx_ItemType.SelectedValue).ToString + ap(1302231750) + CInt(cbx_Operator.SelectedValue).ToString + ap(1302231606) + CInt(TSStatus.Buy).ToString + ap(1302231591) + CInt(TSPayment.Cash).ToString + ap(1302228862) + FormatDate_TimeToBdd(dtp_expiration.Value) + ap(1302230908) + udc_totalqty.Value.ToString(System.Globalization.CultureInfo.InvariantCulture) + ap(1302228831) + udc_iceberg.Value.ToString(System.Globalization.CultureInfo.InvariantCulture) + ap(1302228700) + CInt(TSKind.CashSpent).ToString + ap(1302231642) + sParamNoteMSG_UPdate + ap(1302228618) + udc_iceberg.Value.ToString(System.Globalization.CultureInfo.InvariantCulture) + ap(1302228528) + sParamDateExpiryUpdate + ap(1302228504) + Get_BoolToSQL(False) + ap(1302230524) + recTSOSelected.iIdTSO.ToString + ap(1302230471)
                    End Select
                    Dim sMsgError As String = String.Empty
                    Dim bExecuteRequest_Ok As Boolean = ExecuteSQLNonQuery(sQuery, oConnection, True, False, True, Nothing, sMsgError)
                    If bExecuteRequest_Ok Then
                        ' The note table is synchronised only when the note text changed. With no
                        ' stored note, a new row is added. A non-empty new note edits the existing
                        ' row. An emptied note deletes the row.
                        If tbx_ref.Text.Trim <> recTSOSelected.stNoteDecrypted Then
                            If recTSOSelected.stNoteDecrypted = String.Empty Then
                                oDataSetMain.Tables(ap(1302231919)).Rows.Add(recTSOSelected.iIdTSO, CInt(cbx_Operator.SelectedValue), tbx_ref.Text.Trim)
                                oDataSetMain.Tables(ap(1302231919)).AcceptChanges()
                            Else
                                If tbx_ref.Text.Trim <> String.Empty Then
                                    ' Rows.Find looks the row up by the table's primary key using
                                    ' iIdTSO. The operator id and the plain note text are then
                                    ' written into it.
                                    Dim drMain As DataRow = oDataSetMain.Tables(ap(1302231919)).Rows.Find(recTSOSelected.iIdTSO)
                                    drMain.BeginEdit()
                                    drMain.Item(ap(1302231816)) = CInt(cbx_Operator.SelectedValue)
                                    drMain.Item(ap(1302230479)) = sNoteMSG_UpdateTSMessage
                                    drMain.EndEdit()
                                    drMain.AcceptChanges()
                                Else
                                    ' Delete followed by AcceptChanges removes the row from the
                                    ' table for good.
                                    oDataSetMain.Tables(ap(1302231919)).Rows.Find(recTSOSelected.iIdTSO).Delete()
                                    oDataSetMain.Tables(ap(1302231919)).AcceptChanges()
                                End If
                            End If
                        End If
                        ' The refresh flag is set only after a successful update.
                        recTSOSelected.bNeedUpdateData = True
                    Else
                        ' On failure the id is set to 0, which prevents the cash movement from
                        ' being booked below.
                        recTSOSelected.iIdTSO = 0
                        oMsg.ShowDialog(oRM.GetString(ap(1302231724)) + Environment.NewLine + Environment.NewLine + sMsgError, ap(1302231704), MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End If
            End Select

            ' Only a CashSpent buy turns this False, so that kind never books a cash movement.
            Dim bCurrent_Ok As Boolean = True
            '---------------------------------------------
            '--------- CURRENTACCOUNT MANAGEMENT ---------
            '---------------------------------------------
            Dim sMessageInfo As String = String.Empty
            Dim oTCType_Find As TCType
            Dim iSubCategory_Find As Integer
            ' The cash movement's type and subcategory come from the status, with 1 for buys and 2
            ' for sells. The info text pairs the quantity with the price. The Cash line ends with
            ' the security's currency, while the Option line ends with a fixed suffix.
            Select Case oTSStatus_Info
                Case TSStatus.Buy
                    oTCType_Find = TCType.BuySecurity
                    iSubCategory_Find = Get_IdSubCategoryFromG(1)
                    Select Case oTSKind_Info
                        Case TSKind.Cash
                            sMessageInfo = oRM.GetString(ap(1302231360)) + ap(1302231719) + sNb + Environment.NewLine + oRM.GetString(ap(1302228168)) + ap(1302231719) + sPrice + SpaceEx(1) + recSecuritySelected.stCurrency
                        Case TSKind.Option
                            sMessageInfo = oRM.GetString(ap(1302231360)) + ap(1302231719) + sNb + Environment.NewLine + oRM.GetString(ap(1302227985)) + ap(1302231719) + sPrice + ap(1302228599)
                        Case TSKind.CashSpent
                            bCurrent_Ok = False
                    End Select
                Case TSStatus.Sell
                    oTCType_Find = TCType.SellSecurity
                    iSubCategory_Find = Get_IdSubCategoryFromG(2)
                    Select Case oTSKind_Info
                        Case TSKind.Cash
                            sMessageInfo = oRM.GetString(ap(1302231360)) + ap(1302231719) + sNb + Environment.NewLine + oRM.GetString(ap(1302228878)) + ap(1302231719) + sPrice + SpaceEx(1) + recSecuritySelected.stCurrency
                        Case TSKind.Option
                            sMessageInfo = oRM.GetString(ap(1302231360)) + ap(1302231719) + sNb + Environment.NewLine + oRM.GetString(ap(1302228950)) + ap(1302231719) + sPrice + ap(1302228599)
                    End Select
            End Select

            ' 0 means the date check found no cash movement to add or modify. An entry left
            ' with id 0 was not saved, so no cash movement is booked for it.
            If enumUpdateType <> 0 AndAlso recTSOSelected.iIdTSO > 0 Then
                'REQUEST UPDATE CASH ASSOCIATED
                If bCurrent_Ok Then
                    ' The cash movement receives the update type from the date check, the saved
                    ' record, the chosen cash account, the security and both dates. It also gets
                    ' the signed amount, so a buy books a negative amount and a sell a positive
                    ' one.
                    AddModify_SecurityTransactionCurrentAssociated(enumUpdateType, recTSOSelected, accountHolderCurrent, recSecuritySelected, oTCType_Find, dtp_expiration.Value.Date, dDate_Pivot, dc_Amount_Info, iSubCategory_Find, TCLinkType.Security, sMessageInfo)
                End If
            End If

            'Préparation de la saisie suivante
            If eFormType = FormType.FTModify Then
                ' An edit closes the form once it has been saved.
                Close()
            Else
                ' After an add, only the per-entry fields are cleared. The operator, security,
                ' kind, status and dates stay as they were for the next entry, and focus returns
                ' to the expiration date.
                dtp_GoodTil.Checked = False
                udc_totalqty.Value = 0
                udc_iceberg.Value = 0
                udc_displayqty.Value = 0
                udc_price.Value = 0
                nud_stpprice.Value = 0
                tbx_ref.Text = String.Empty
                dtp_expiration.Select()
            End If

' Reached both by normal completion and by every refused check. The closing plugin call runs in
' both cases.
EndProcess:
            Run_SubStaticFromPlugin(IO.Path.Combine(My.Application.Info.DirectoryPath, ap(1302231248)), ap(1302231246), ap(1302231102), True)
        Catch z As Exception
            ' An exception raised before EndProcess skips the closing plugin call. It shows the
            ' message and the stack trace instead.
            oMsg.ShowDialog(z.Message + Environment.NewLine + z.StackTrace, ap(1302232829), MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

#End Region

End Class
