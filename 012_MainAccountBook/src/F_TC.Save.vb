' Handles the OK button of F_TC by checking the entered transaction and then saving it. In ADD_NEW
' and SplitTransaction it inserts the transaction, plus a counterpart in the associated account
' when chkCreateOtherTC is ticked on a maturity account. In MODIF it updates the stored
' transaction and then carries the change to its linked transaction, securities transaction or
' periodic transaction. Control passes through a series of gates: field checks, the duplicate
' cheque prompt, the locked-period check, linked-transaction warnings and the currency-rate check.
' Each gate either jumps to EndProcess or sets a flag that guards all later steps. State is shared
' through form fields: oTC, oAccount1, oAccount2, the pending lists aAddressUpd, aEventUpd,
' aMarkerUpd and aCategoryRepart, and the oDataSetMain tables. After an insert the form is cleared
' and stays open, while a successful modification closes it.
Imports GesFineBdd.BddMod
Imports GesFineClass

Partial Public Class F_TC
    Inherits Form

    'Manage Update TC
    Private Sub cDataTC_Save(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_ok.Click
        ' Any exception raised during the save is handled by the Catch at the end, which resets
        ' bGlobalInProgress and shows the exception message with its stack trace.
        Try

            ' Calls the plugin sub SQL_SUB_TCOPEN through FILENAME_PG_SQL, passing the localized
            ' TCTYPE string. Every validation exit jumps to EndProcess, where the matching
            ' SQL_SUB_TCCLOSE call is made, so any new early exit should also go through
            ' EndProcess rather than return.
            Run_SubStaticFromPlugin(System.IO.Path.Combine(My.Application.Info.DirectoryPath, FILENAME_PG_SQL), SQL_GLOBAL_METHOD, SQL_SUB_TCOPEN, New Object() {oRM.GetString("TCTYPE"), True})

            'Check the control before executing the update.
            If oTC.Kind <> TCType.Vide OrElse eFormType <> FormType.MODIF Then
                ' The guard above skips these field checks only when modifying a transaction whose
                ' kind is TCType.Vide, and the same pair of conditions guards each later check. A
                ' negative SelectedIndex means nothing is chosen in that combo. Date.MinValue
                ' counts as an empty date.
                If cmb_code_expense.SelectedIndex < 0 OrElse cmb_operation_type.SelectedIndex < 0 _
                    OrElse cal_transaction_to.Value = Date.MinValue OrElse dtp_date_budget.Value = Date.MinValue Then
                    oMsg.ShowDialog(oRM.GetString("EMPTYFIELD"), oRM.GetString("MSGBOXINFORMATION"), MessageBoxButtons.OK, MessageBoxIcon.Information)
                    ' Nothing has been written yet at this point, so leaving through EndProcess
                    ' only runs the closing plugin call.
                    GoTo EndProcess
                End If
            End If

            ' Counts the repartition lines loaded in the in-memory table. A split transaction
            ' takes its category amounts from these lines.
            Dim iCountTCSource As Integer = oDataSetMain.Tables(TABLE_DTS_TC_REPARTITION).Rows.Count
            'A split transaction needs existing category repartition lines
            If eFormType <> FormType.MODIF OrElse oTC.Kind <> TCType.Vide Then
                ' An iIdCategory of Nothing, which is 0 for an Integer, marks a split transaction
                ' with no single category. Such a transaction cannot be saved until at least one
                ' repartition line exists.
                If oTC.iIdCategory = Nothing AndAlso iCountTCSource < 1 Then
                    oMsg.ShowDialog(oRM.GetString("FIRSTTRANSACTIONTHREEPARTY"), oRM.GetString("MSGBOXINFORMATION"), MessageBoxButtons.OK, MessageBoxIcon.Information)
                    GoTo EndProcess
                End If
            End If

            'Check that the sum of the sub-transactions represents the parent transaction
            Dim decTotalCatAmountExisting As Decimal = Nothing
            Dim rowTCCur As DataRow

            ' Sums the signed amounts of every repartition row. With no rows the sum stays 0, and
            ' the check below is not applied because it requires iCountTCSource > 0.
            For Each rowTCCur In oDataSetMain.Tables(TABLE_DTS_TC_REPARTITION).Rows
                decTotalCatAmountExisting += CDec(rowTCCur(FIELD_DTS_TC_REPART_AMOUNT))
            Next

            If eFormType <> FormType.MODIF OrElse oTC.Kind <> TCType.Vide Then
                ' Only magnitudes are compared, so the sign of the lines does not matter. Example:
                ' an amount of 50 with lines -20 and -30 gives 50 = 50 and passes. Lines -20 and
                ' -25 give 45, so the save stops with THIRDPARTYTRANSCATWRONG.
                If oTC.iIdCategory = Nothing AndAlso iCountTCSource > 0 _
                    AndAlso Math.Abs(nud_frequency.Value) <> Math.Abs(decTotalCatAmountExisting) Then
                    oMsg.ShowDialog(oRM.GetString("THIRDPARTYTRANSCATWRONG"), oRM.GetString("MSGBOXINFORMATION"), MessageBoxButtons.OK, MessageBoxIcon.Information)
                    GoTo EndProcess
                End If
            End If

            ' With no value date ticked, the picker still needs a value, so it takes the real
            ' date's day. Checked is then set back to False so the control still shows that no
            ' explicit value date was chosen.
            If dtp_date_budget.Checked = False Then
                dtp_date_budget.Value = cal_transaction_to.Value.Date
                dtp_date_budget.Checked = False
            End If

            'For maturity of off-balance sheet accounts, the value date = real date
            If oAccount1.Kind = AType.Maturity Then
                dtp_date_budget.Value = cal_transaction_to.Value.Date
            End If

            If eFormType <> FormType.MODIF OrElse oTC.Kind <> TCType.Vide Then
                ' The order check applies in modification, in split mode, and in creation only
                ' when chkValueDate is ticked. In the other creation cases the value date is
                ' derived later from the real date or the payment mode.
                If eFormType = FormType.MODIF _
                    OrElse eFormType = FormType.SplitTransaction _
                    OrElse chkValueDate.Checked = True Then
                    ' A value date earlier than the real date is refused. Example: a real date on
                    ' day 10 with a value date on day 8 shows COMPAREDDATEWRONG and nothing is
                    ' saved.
                    If dtp_date_budget.Value < cal_transaction_to.Value Then
                        oMsg.ShowDialog(oRM.GetString("COMPAREDDATEWRONG"), oRM.GetString("MSGBOXINFORMATION"), MessageBoxButtons.OK, MessageBoxIcon.Information)
                        GoTo EndProcess
                    End If
                End If
            End If

            ' kindTC is the kind selected now, while oTC.Kind still holds the kind the form was
            ' opened with; the earlier guards test oTC.Kind.
            Dim kindTC As TCType = CType(cmb_operation_type.SelectedValue, TCType)

            ' CB and Cash_Withdrawal require a payment mode in cbPaymentMode, unless account 1 is
            ' a maturity account. CBDeferred is not part of this check.
            If kindTC = TCType.CB OrElse kindTC = TCType.Cash_Withdrawal Then
                If cbPaymentMode.SelectedIndex < 0 AndAlso oAccount1.Kind <> AType.Maturity Then
                    oMsg.ShowDialog(oRM.GetString("PAYMENTMODEMANDATORY") & Environment.NewLine & Environment.NewLine & oRM.GetString("PAYMENTMODESELECT"), oRM.GetString("MSGBOXINFORMATION"), MessageBoxButtons.OK, MessageBoxIcon.Information)
                    GoTo EndProcess
                End If
            End If

            ' Two EncryptData instances are built, each from Get_StringId of 0 and of one
            ' account's id, so text for account 1 and text for account 2 go through separate
            ' instances.
            Dim stEncrypt As New EncryptData(Get_StringId(0, Integer.MaxValue), Get_StringId(oAccount1.iIdAccount, Integer.MaxValue))
            Dim stEncryptAcc2 As New EncryptData(Get_StringId(0, Integer.MaxValue), Get_StringId(oAccount2.iIdAccount, Integer.MaxValue))

            Dim stChequeEncrypted As String = String.Empty
            Dim stChequeEncryptedAcc2 As String = String.Empty
            Dim stChequeDecrypted As String = String.Empty
            ' oIdCheck stays DBNull.Value when no cheque number is typed. It is the value placed
            ' in the cheque column of the in-memory rows added after a save.
            Dim oIdCheck As Object = System.DBNull.Value

            If txt_amount_to.Text.Trim <> String.Empty Then
                Dim stChequeMask As String = String.Empty
                ' The mask is chosen from oTC.Kind, the kind held before this save, not from the
                ' kind selected in cmb_operation_type.
                If oTC.Kind = TCType.Cheque OrElse oTC.Kind = TCType.EGV Then
                    stChequeMask = oAccount1.stChequeMask
                End If

                ' The typed number is normalized through FormatCheque_MaskToBdd; for kinds other
                ' than Cheque and EGV the mask passed is an empty string. The plain result serves
                ' the duplicate lookup and the in-memory rows, and the encrypted one goes into the
                ' SQL update.
                stChequeDecrypted = FormatCheque_MaskToBdd(txt_amount_to.Text, stChequeMask)
                oIdCheck = stChequeDecrypted
                stChequeEncrypted = stEncrypt.EncryptData(stChequeDecrypted)
                stChequeEncryptedAcc2 = stEncryptAcc2.EncryptData(stChequeDecrypted)
            End If

            Dim bCheckOK As Boolean = True

            'Check whether the cheque number already exists in the account.
            If kindTC = TCType.Cheque AndAlso stChequeDecrypted <> String.Empty Then
                If eFormType = FormType.ADD_NEW _
                    OrElse eFormType = FormType.SplitTransaction _
                    OrElse (eFormType = FormType.MODIF AndAlso stChequeDecrypted <> oTC.stChequeDecrypted) Then
                    ' The lookup searches only the in-memory table that keeps rows for
                    ' transactions having a cheque or a note. It filters on account 1, the Cheque
                    ' kind, and the plain number passed through SQLQuoteSecure for the filter
                    ' expression.
                    Dim rowsTC() As DataRow = oDataSetMain.Tables(TABLE_DTS_TRANSACTION_CURRENT).Select("idaccount=" & oAccount1.iIdAccount & " AND kind=" & CInt(TCType.Cheque) & " AND scheck='" & SQLQuoteSecure(stChequeDecrypted) & "'")
                    If rowsTC.Length > 0 Then
                        ' No is the default button. Yes lets the save continue with a repeated
                        ' number. No leaves bCheckOK False, which skips every later step, and puts
                        ' focus back on the number field.
                        If oMsg.ShowDialog(oRM.GetString("CHECKAMOUNTEXIST") & Environment.NewLine & oRM.GetString("CONFIRMCONTINUE"), oRM.GetString("MSGBOXINFORMATION"), MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                            Application.DoEvents()
                        Else
                            bCheckOK = False
                            txt_amount_to.Select()
                        End If
                    End If
                End If
            End If

            ' decTCAmount is the signed amount for account 1. All later modification checks
            ' compare it with oTC.dcAmount to tell whether the amount changed.
            Dim decTCAmount As Decimal
            If bCheckOK = True Then
                'Collect form data
                'The amount gets a negative sign when the transaction is an expense.

                If rb_income.Checked = False Then
                    ' Math.Abs discards any sign typed in nud_frequency, so the direction comes only
                    ' from the radio buttons. 25.50 entered as an expense is stored as -25.50.
                    decTCAmount = -Math.Abs(nud_frequency.Value)
                Else
                    decTCAmount = Math.Abs(nud_frequency.Value)
                End If

                'Date control : must be in the good period.
                Dim dDateValid As Date = Nothing

                ' dDateValid is the value date used by the lock checks and for a new row. Example:
                ' adding with chkValueDate unticked uses the real date's day. Modifying or
                ' splitting always uses the picker value, which was filled from the real date
                ' earlier if it was unticked.
                Select Case eFormType
                    Case FormType.ADD_NEW
                        If chkValueDate.Checked = True Then
                            dDateValid = dtp_date_budget.Value.Date
                        Else
                            dDateValid = cal_transaction_to.Value.Date
                        End If
                    Case FormType.MODIF, FormType.SplitTransaction
                        dDateValid = dtp_date_budget.Value.Date
                End Select

                ' dDateValid2 is the value date for the account 2 transaction. It starts equal to
                ' account 1's date and is changed below for an existing link or a deferred card
                ' payment.
                Dim dDateValid2 As Date = dDateValid
                ' bAccount2ToCreate is True both for an existing link in modification and for a
                ' counterpart to add. Later code tests it whenever account 2 must be checked or
                ' written.
                Dim bAccount2ToCreate As Boolean = False

                'Linked transaction of the second account (existing link in modification, or counterpart to create)
                Dim transAccount2 As New Transaction
                ' The first case is a MODIF of a transaction linked as TCCurrent or
                ' CopyTCCurrentMemo that has a link id. The second is a new entry with
                ' chkCreateOtherTC ticked, on a maturity account that has an associated account.
                If (eFormType = FormType.MODIF _
                    AndAlso (oTC.IdKind = TCLinkType.TCCurrent OrElse oTC.IdKind = TCLinkType.CopyTCCurrentMemo) _
                    AndAlso oTC.iIdLinkTransaction > 0) _
                    OrElse (eFormType <> FormType.MODIF _
                    AndAlso chkCreateOtherTC.Checked = True _
                    AndAlso oAccount1.Kind = AType.Maturity _
                    AndAlso oAccount1.iIdCurrentAssociated > 0) Then
                    bAccount2ToCreate = True
                    If eFormType = FormType.MODIF AndAlso oTC.iIdLinkTransaction > 0 Then
                        ' The existing linked transaction is loaded so that its own value date,
                        ' flags and amount drive the checks below. Example: if its value date is
                        ' day 5 and the new real date is day 9, dDateValid2 becomes day 9. A
                        ' maturity account 2 always takes the real date.
                        transAccount2 = Get_TCData(oTC.iIdLinkTransaction)
                        dDateValid2 = transAccount2.dDateValue

                        If dDateValid2 < cal_transaction_to.Value.Date OrElse oAccount2.Kind = AType.Maturity Then dDateValid2 = cal_transaction_to.Value.Date
                    ElseIf kindTC = TCType.CB OrElse kindTC = TCType.CBDeferred Then
                        If cbPaymentMode.Text <> String.Empty Then
                            transAccount2.Kind = kindTC
                            transAccount2.iIdCB = CInt(cbPaymentMode.SelectedValue)
                        End If
                    End If
                End If

                ' Deferred card dates are computed only for new or split entries without an
                ' explicit value date. Modification keeps the picker value as it is.
                If eFormType = FormType.ADD_NEW OrElse eFormType = FormType.SplitTransaction Then
                    If chkValueDate.Checked = False Then

                        'For a maturity account, there is no CB date gap
                        If oAccount1.Kind <> AType.Maturity Then
                            If kindTC = TCType.CB OrElse kindTC = TCType.Cash_Withdrawal OrElse kindTC = TCType.CBDeferred Then
                                ' Get_CBDateDeferred receives the card id, the current date and
                                ' the kind, and its result replaces dDateValid.
                                dDateValid = Get_CBDateDeferred(CInt(cbPaymentMode.SelectedValue), dDateValid, kindTC, False)
                            End If
                        End If

                        ' The counterpart gets its own computation from its own card id and kind,
                        ' so account 2 can end up with a different value date than account 1.
                        If bAccount2ToCreate = True AndAlso oAccount2.Kind <> AType.Maturity Then
                            If transAccount2.Kind = TCType.CB OrElse transAccount2.Kind = TCType.Cash_Withdrawal OrElse transAccount2.Kind = TCType.CBDeferred Then
                                dDateValid2 = Get_CBDateDeferred(transAccount2.iIdCB, dDateValid2, transAccount2.Kind, False)
                            End If
                        End If
                    End If
                End If

                Dim bDateOK As Boolean = True

                'Verif si la ligne en cours de creation ou modif (ACCOUNT 1) n'est pas dans une periode archivee
                If oTC.Kind <> TCType.Vide OrElse eFormType <> FormType.MODIF Then

                    ' Both flags start True, so an account that is not checked never blocks the
                    ' save.
                    Dim bValidDate_ModifAccount1 As Boolean = True
                    Dim bValidDate_ModifAccount2 As Boolean = True

                    If eFormType <> FormType.MODIF Then
                        ' For a new entry, each date is checked directly with
                        ' Ctrl_DateTCInfDateCompare. Account 2 is checked only when an account 2
                        ' transaction is involved.
                        bValidDate_ModifAccount1 = Ctrl_DateTCInfDateCompare(oAccount1, dDateValid)
                        If bAccount2ToCreate = True Then
                            bValidDate_ModifAccount2 = Ctrl_DateTCInfDateCompare(oAccount2, dDateValid2)
                        End If
                    Else
                        'In modification mode
                        If oTC.dcAmount = decTCAmount Then
                            If oTC.dDateValue = dtp_date_budget.Value.Date _
                                AndAlso (oTC.dDateReal = cal_transaction_to.Value.Date OrElse oAccount1.Kind <> AType.Maturity) _
                                AndAlso oTC.iIdAccount = oAccount1.iIdAccount Then
                                GoTo SuiteControleDate
                            End If
                        End If

                        ' A transaction that is already compared (dDateCompared set) passes only
                        ' if its amount, value date and account are all unchanged. Any other
                        ' change marks account 1 invalid without calling
                        ' Ctrl_DateTCInfDateCompare.
                        If oTC.dDateCompared <> Nothing Then
                            If oTC.dcAmount = decTCAmount Then
                                If oTC.dDateValue = dDateValid AndAlso oTC.iIdAccount = oAccount1.iIdAccount Then
                                    GoTo SuiteControleDateLigne
                                End If
                            End If
                            bValidDate_ModifAccount1 = False
                        End If
SuiteControleDateLigne:
                        ' A compared counterpart must hold the opposite of the new amount and the
                        ' same value date. Example: account 1 becomes -80 while the counterpart
                        ' holds 100. Since 100 differs from 80, account 2 is marked invalid.
                        If bAccount2ToCreate = True _
                            AndAlso transAccount2.dDateCompared <> Nothing Then
                            If transAccount2.dcAmount <> -decTCAmount _
                                OrElse transAccount2.dDateValue <> dDateValid2 Then bValidDate_ModifAccount2 = False
                        End If

                        ' Transactions that are not yet compared fall back to the same period
                        ' check used for new entries.
                        If oTC.dDateCompared = Nothing Then
                            bValidDate_ModifAccount1 = Ctrl_DateTCInfDateCompare(oAccount1, dDateValid)
                        End If

                        If bAccount2ToCreate = True _
                            AndAlso transAccount2.dDateCompared = Nothing Then
                            bValidDate_ModifAccount2 = Ctrl_DateTCInfDateCompare(oAccount2, dDateValid2)
                        End If
SuiteControleDate:
                    End If

                    ' bValidDate combines both flags through Get_BooleanOrFalse. The branches
                    ' below then test each flag separately to find which account caused the lock.
                    Dim bValidDate As Boolean = Get_BooleanOrFalse(bValidDate_ModifAccount1, bValidDate_ModifAccount2)
                    If bValidDate = False Then
                        'Account and transaction concerned by the lock
                        Dim oAccountLocked As AccountHolder
                        Dim oTransLocked As Transaction

                        If bValidDate_ModifAccount1 = False AndAlso bValidDate_ModifAccount2 = False Then
                            'Both accounts locked => we take the most restrictive lock.
                            If oAccount1.oValidatedCheckDate >= oAccount2.oValidatedCheckDate Then
                                oAccountLocked = oAccount1
                                oTransLocked = oTC
                            Else
                                oAccountLocked = oAccount2
                                oTransLocked = transAccount2
                            End If
                        ElseIf bValidDate_ModifAccount1 = False Then
                            oAccountLocked = oAccount1
                            oTransLocked = oTC
                        Else
                            oAccountLocked = oAccount2
                            oTransLocked = transAccount2
                        End If

                        Dim stMsgSameAccount As String = String.Empty
                        Dim stMsgSameAccount_Period As String = String.Empty
                        Dim stMsgDiffAccount_Invalid As String = String.Empty

                        ' The messages are chosen by whether the lock comes from account 1 or
                        ' account 2, and they show that account's name in upper case.
                        If oAccountLocked.iIdAccount = oAccount1.iIdAccount Then
                            stMsgSameAccount = String.Format(oRM.GetString("PERIODLOCKSAMEACCOUNT"), oAccount1.stNameDecrypted.ToUpper) & Environment.NewLine & Environment.NewLine & oRM.GetString("WTAHTODO")
                            stMsgSameAccount_Period = oRM.GetString("PERIODLOCKACCOUNTSAME")
                            stMsgDiffAccount_Invalid = String.Format(oRM.GetString("PERIODLOCKACCOUNTDIFF"), oAccount1.stNameDecrypted.ToUpper)
                        Else
                            stMsgSameAccount = String.Format(oRM.GetString("PERIODLOCKDIFFERENTACCOUNT"), oAccount2.stNameDecrypted.ToUpper) & Environment.NewLine & Environment.NewLine & oRM.GetString("WTAHTODO")
                            stMsgSameAccount_Period = String.Format(oRM.GetString("PERIODLOCKACCOUNT2DIFF"), oAccount2.stNameDecrypted.ToUpper)
                            stMsgDiffAccount_Invalid = String.Format(oRM.GetString("PERIODLOCKACCOUNT2DIFF"), oAccount2.stNameDecrypted.ToUpper)
                        End If

                        ' Nothing is blocked unless the locked account has bValidatedCheckBalance
                        ' set. An invalid date on an account without that flag still saves.
                        If oAccountLocked.bValidatedCheckBalance = True Then
                            ' Date_Blocage_Saisie leaves bDateOK True. Date_Blocage_Solde asks
                            ' with No as the default and blocks on No. Date_Blocage_Historique
                            ' always blocks, and picks its message by whether the locked
                            ' transaction is compared.
                            Select Case oAccountLocked.oValidatedCheckDate
                                Case ACtrlDateType.Date_Blocage_Saisie
                                    'Do nothing
                                Case ACtrlDateType.Date_Blocage_Solde
                                    If oMsg.ShowDialog(stMsgSameAccount, oRM.GetString("MSGBOXINFORMATION"), MessageBoxButtons.YesNo, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.No Then
                                        'Block the change
                                        bDateOK = False
                                    End If
                                Case ACtrlDateType.Date_Blocage_Historique
                                    If oTransLocked.bCompared = True Then
                                        bDateOK = False
                                        oMsg.ShowDialog(stMsgSameAccount_Period, oRM.GetString("MSGBOXINFORMATION"), MessageBoxButtons.OK, MessageBoxIcon.Error)
                                    Else
                                        bDateOK = False
                                        oMsg.ShowDialog(stMsgDiffAccount_Invalid, oRM.GetString("MSGBOXINFORMATION"), MessageBoxButtons.OK, MessageBoxIcon.Error)
                                    End If
                            End Select
                        End If
                    End If
                End If


                If bDateOK = True Then

                    ' Lets pending window messages be processed after the dialogs above, before
                    ' the next checks run.
                    Application.DoEvents()

                    'Check the links with the other transactions
                    Dim bLinkOK As Boolean = True

                    ' Link warnings apply only in modification. Inside this branch the inner test
                    ' amounts to oTC.Kind <> TCType.Vide.
                    If eFormType = FormType.MODIF Then
                        If oTC.Kind <> TCType.Vide OrElse eFormType <> FormType.MODIF Then
                            ' transAccount2 holds either the loaded link or a new default
                            ' Transaction, and its flags are combined with those of oTC.
                            Dim bLinkedTransaction As Boolean = Get_BooleanOrTrue(oTC.bCompared, transAccount2.bCompared)
                            Dim bLinkedTransactionValidated As Boolean = Get_BooleanOrTrue(oTC.bValidated, transAccount2.bValidated)

                            If bLinkedTransaction = True OrElse bLinkedTransactionValidated = True Then
                                ' Warnings appear only when the amount changes. A compared link
                                ' asks MESSAGELINKEDTRANSACTIONTHIRDPARTY. A validated one asks
                                ' MESSAGEMODIFVALIDLINKEDTRANSACTION, except for PaidAccount
                                ' links. No on either stops the save.
                                If oTC.dcAmount <> decTCAmount Then
                                    If bLinkedTransaction = True Then
                                        If oMsg.ShowDialog(oRM.GetString("MESSAGELINKEDTRANSACTIONTHIRDPARTY") & Environment.NewLine & Environment.NewLine & oRM.GetString("CONFIRMCONTINUE"), oRM.GetString("MSGBOXINFORMATION"), MessageBoxButtons.YesNo, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.No Then
                                            bLinkOK = False
                                        End If
                                    Else
                                        If oTC.IdKind <> TCLinkType.PaidAccount AndAlso oMsg.ShowDialog(oRM.GetString("MESSAGEMODIFVALIDLINKEDTRANSACTION") & Environment.NewLine & Environment.NewLine & oRM.GetString("CONFIRMCONTINUE"), oRM.GetString("MSGBOXINFORMATION"), MessageBoxButtons.YesNo, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.No Then
                                            bLinkOK = False
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If

                    If bLinkOK = True Then

                        Application.DoEvents()

                        'Verify the currency change between the two accounts

                        Dim bCurrencyOK As Boolean = True
                        Dim decRatCurrency1 As Decimal = Nothing
                        Dim decRatCurrency2 As Decimal = Nothing
                        ' Rates are read only when an account 2 transaction is involved and the
                        ' two currencies differ, both for the real date. A rate of 0 is treated as
                        ' missing.
                        If bAccount2ToCreate = True AndAlso oAccount1.stCurrency <> oAccount2.stCurrency Then

                            decRatCurrency1 = Get_CurrencyDateValueData(oAccount1.stCurrency, cal_transaction_to.Value)
                            decRatCurrency2 = Get_CurrencyDateValueData(oAccount2.stCurrency, cal_transaction_to.Value)

                            If decRatCurrency1 = 0 OrElse decRatCurrency2 = 0 Then
                                ' Answering Yes keeps bCurrencyOK True. The conversion below is
                                ' then skipped because a rate is 0, so account 2 receives the
                                ' unconverted amount.
                                If oMsg.ShowDialog(String.Format(oRM.GetString("MESSAGEMISSINGCURRENCYVALUE"), oAccount2.stNameDecrypted.ToUpper), oRM.GetString("MSGBOXINFORMATION"), MessageBoxButtons.YesNo, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.No Then
                                    Application.DoEvents()
                                    bCurrencyOK = False
                                End If
                            End If
                        End If

                        If bCurrencyOK = True Then

                            'Amount with the change of currency for account 2
                            Dim decTCAmountAccount2 As Decimal = decTCAmount

                            ' Example: -100 with decRatCurrency1 = 1 and decRatCurrency2 = 1.2
                            ' gives -100 × 1.2 / 1 = -120, rounded to account 2's iNbDecimalMax
                            ' decimals.
                            If oAccount2.stCurrency <> oAccount1.stCurrency _
                                AndAlso decRatCurrency1 <> 0 _
                                AndAlso decRatCurrency2 <> 0 Then
                                decTCAmountAccount2 = Math.Round(((decTCAmountAccount2 * decRatCurrency2) / decRatCurrency1), oAccount2.iNbDecimalMax)
                            End If

                            'Get the last archiving date if existing.
                            Dim dDateLastArchiveAccount1 As Date = Get_TCLastDateArchive(oAccount1.iIdAccount)
                            Dim dDateLastArchiveAccount2 As Date = Get_TCLastDateArchive(oAccount2.iIdAccount)

                            ' These ids are filled through CtrlAdd_ThirdParty and stay 0 when no
                            ' third-party name is typed.
                            Dim iAccount1ThirdPartyId As Integer = Nothing
                            Dim iAccount2ThirdPartyId As Integer = Nothing
                            Dim iLinkTransactionAccount2ThirdPartyId As Integer = Nothing

                            'Delete the third-party addresses marked for deletion
                            If aAddressUpd.Count > 0 Then
                                Dim stSQLCommand As String = String.Empty
                                Dim iCmptTP As Integer

                                ' The For bound is fixed when the loop starts. After a removal,
                                ' the index steps back to revisit the item that moved into place,
                                ' and the guard skips indexes past the shortened list. Example:
                                ' [Delete, Modify, Delete] removes index 0, checks Modify at 0,
                                ' removes the Delete now at 1, then skips index 2.
                                For iCmptTP = 0 To aAddressUpd.Count - 1
                                    If iCmptTP < aAddressUpd.Count Then
                                        Dim AddressTPCur As AddressUpd = aAddressUpd.Item(iCmptTP)
                                        If AddressTPCur.UpdateKind = UpdateType.Delete Then
                                            Dim aTempAddressToDelete As New ArrayList
                                            aTempAddressToDelete.Add(AddressTPCur)
                                            ' Each deletion becomes SQL through a one-item list,
                                            ' and all the deletions are executed together below.
                                            stSQLCommand &= Environment.NewLine & Get_SQLUpdateAddressTP(aTempAddressToDelete)
                                            aAddressUpd.RemoveAt(iCmptTP)
                                            iCmptTP -= 1
                                        End If
                                    End If
                                Next iCmptTP

                                If stSQLCommand <> String.Empty Then
                                    ' The deletions are executed before any third party is added,
                                    ' then Update_PluginTables refreshes
                                    ' SUB_TABLES_SQL_TRANSACTIONCURRENT.
                                    ExecuteSQLNonQuery(stSQLCommand, oConnection, True, True, True)
                                    Update_PluginTables(SUB_TABLES_SQL_TRANSACTIONCURRENT, False, MultiOrSingleMode.Modify)
                                End If

                            End If

                            ' The third party comes from the combo text, so a typed name that is
                            ' not in the list is used as well.
                            Dim stIdTP As String = cbThirdParty.Text

                            If stIdTP <> String.Empty Then
                                Dim bAddFirstLetterCapital As Boolean
                                ' The flag passed to CtrlAdd_ThirdParty follows the income choice.
                                ' When modifying a transaction of kind Vide, True is passed
                                ' instead.
                                If oTC.Kind <> TCType.Vide OrElse eFormType <> FormType.MODIF Then
                                    bAddFirstLetterCapital = rb_income.Checked
                                Else
                                    bAddFirstLetterCapital = True
                                End If

                                ' CtrlAdd_ThirdParty returns the third-party id through its last
                                ' argument. On a True result in add mode the combo is reloaded so
                                ' the name is listed for the next entry; a modification ends by
                                ' closing the form instead.
                                If CtrlAdd_ThirdParty(oAccount1.iIdAccount, stIdTP, bAddFirstLetterCapital, iAccount1ThirdPartyId) = True Then
                                    If eFormType <> FormType.MODIF Then
                                        Get_ThirdPartyCombo(cbThirdParty, SQL_GLOBAL_ADDLISTTHIRPARTY, oAccount1.iIdAccount, bAddFirstLetterCapital, False, 0, AccountBookVariable.bGlobalInProgress)
                                        cbThirdParty.AutoCompleteSource = AutoCompleteSource.ListItems
                                    End If
                                End If

                                If eFormType <> FormType.MODIF AndAlso chkCreateOtherTC.Checked = True AndAlso oAccount1.Kind = AType.Maturity AndAlso oAccount1.iIdCurrentAssociated > 0 Then
                                    ' A counterpart in the associated account gets a third party
                                    ' with the same name in that account, and its id goes to
                                    ' iAccount2ThirdPartyId.
                                    CtrlAdd_ThirdParty(oAccount1.iIdCurrentAssociated, stIdTP, rb_income.Checked, iAccount2ThirdPartyId)
                                End If

                                If eFormType = FormType.MODIF AndAlso oTC.IdKind = TCLinkType.TCCurrent AndAlso oTC.iIdLinkTransaction > 0 Then
                                    ' For an existing TCCurrent link, the other account's
                                    ' transaction gets a third party named after account 1, with
                                    ' the income flag inverted.
                                    Dim account2TransactionLink As AccountHolder = Get_AccountFromIdTransaction(oTC.iIdLinkTransaction, TCorTCPorTSO.Transaction, True)

                                    CtrlAdd_ThirdParty(account2TransactionLink.iIdAccount, oAccount1.stNameDecrypted, Not rb_income.Checked, iLinkTransactionAccount2ThirdPartyId)
                                End If

                            End If

                            'Last contacts update
                            If aAddressUpd.Count > 0 Then
                                Dim stSQLCommand As String = String.Empty
                                Dim iCmptTP As Integer

                                ' Add_New entries are tied to account 1's third party. Modify
                                ' entries keep their link unless a third party was set when the
                                ' form opened and the chosen id now differs.
                                For iCmptTP = 0 To aAddressUpd.Count - 1
                                    Dim AddressTPCur As AddressUpd = aAddressUpd.Item(iCmptTP)
                                    Select Case AddressTPCur.UpdateKind
                                        Case UpdateType.Add_New
                                            AddressTPCur.iIDTP = iAccount1ThirdPartyId
                                            aAddressUpd.Item(iCmptTP) = AddressTPCur

                                        Case UpdateType.Modify
                                            'Remove the link to the third party when it has changed
                                            If oThirdPartyInit.stNameDecrypted <> String.Empty AndAlso iAccount1ThirdPartyId <> AddressTPCur.iIDTP Then AddressTPCur.iIDTP = Nothing
                                            aAddressUpd.Item(iCmptTP) = AddressTPCur
                                    End Select
                                Next iCmptTP
                                ' Account 1's SQL is built here, before the list is altered below
                                ' for account 2, so both passes end up in stSQLCommand.
                                stSQLCommand = Get_SQLUpdateAddressTP(aAddressUpd)

                                'In the case of a counterpart: the addresses are also added to the third party of account 2
                                If eFormType <> FormType.MODIF AndAlso chkCreateOtherTC.Checked = True AndAlso oAccount1.Kind = AType.Maturity AndAlso oAccount1.iIdCurrentAssociated > 0 Then
                                    ' For a counterpart the same list is reused. Only Add_New
                                    ' entries are kept, each pointed at account 2's third party,
                                    ' with the same step-back removal used above.
                                    For iCmptTP = 0 To aAddressUpd.Count - 1
                                        If iCmptTP < aAddressUpd.Count Then
                                            Dim AddressTPCur As AddressUpd = aAddressUpd.Item(iCmptTP)
                                            If AddressTPCur.UpdateKind = UpdateType.Add_New Then
                                                ' An entry without an address id takes the id that
                                                ' Get_AddressFromName returns for its name and
                                                ' holder.
                                                If AddressTPCur.strAddress.iIdAddress = Nothing Then AddressTPCur.strAddress.iIdAddress = Get_AddressFromName(AddressTPCur.strAddress.stNameDecrypted, AddressTPCur.strAddress.iIdHolder).iIdAddress
                                                AddressTPCur.iIDTP = iAccount2ThirdPartyId
                                                aAddressUpd.Item(iCmptTP) = AddressTPCur
                                            Else
                                                aAddressUpd.RemoveAt(iCmptTP)
                                                iCmptTP -= 1
                                            End If
                                        End If
                                    Next iCmptTP

                                    stSQLCommand &= Environment.NewLine & Get_SQLUpdateAddressTP(aAddressUpd)
                                End If

                                If stSQLCommand <> String.Empty Then
                                    ' Both address batches run in one call, and the plugin tables
                                    ' are then refreshed as they were after the deletions.
                                    ExecuteSQLNonQuery(stSQLCommand, oConnection, True, True, True)
                                    Update_PluginTables(SUB_TABLES_SQL_TRANSACTIONCURRENT, False, MultiOrSingleMode.Modify)
                                End If
                            End If

                            Dim stNoteEncrypted As String = String.Empty
                            Dim stNoteEncryptedAcc2 As String = String.Empty
                            Dim oNote2 As Object = DBNull.Value
                            ' oNote2 keeps the plain trimmed note, or DBNull.Value when the note
                            ' is empty, for the in-memory rows. stNoteEncrypted is what goes into
                            ' the SQL.
                            If txtNote.Text.Trim <> String.Empty Then
                                stNoteEncrypted = stEncrypt.EncryptData(txtNote.Text.Trim)
                                stNoteEncryptedAcc2 = stEncryptAcc2.EncryptData(txtNote.Text.Trim)
                                oNote2 = txtNote.Text.Trim
                            End If

                            Dim iCurrentYear As Integer = Nothing
                            ' iCurrentYear comes from the global plugin function
                            ' SQL_GLOBAL_CURRENTYEAR. It is passed to the savings-interest and
                            ' securities rebuilds below.
                            iCurrentYear = CInt(Run_FunctionStaticFromPlugin(System.IO.Path.Combine(System.IO.Path.Combine(My.Application.Info.DirectoryPath, FOLDER_PLUGIN), FILENAME_PG_GLOBAL), GLOBAL_CLASS_NAME, SQL_GLOBAL_CURRENTYEAR, Nothing))
                            Dim stSQLTC As String = String.Empty
                            Select Case eFormType
                                Case FormType.ADD_NEW, FormType.SplitTransaction

                                    'set the archive flag of the transaction
                                    Dim bTCArchived As Boolean = False
                                    ' The row is flagged archived when its value date's year is at
                                    ' or before the last archive year and that archive year is
                                    ' before today's year. Example: with today in year N and an
                                    ' archive in year N-1, a value date in N-1 sets bArchived and
                                    ' one in N does not. An archive in year N never flags
                                    ' anything.
                                    If dDateLastArchiveAccount1 <> Nothing Then
                                        Dim iYearLastArchivTC As Integer = dDateLastArchiveAccount1.Year

                                        If dDateValid.Year <= iYearLastArchivTC Then
                                            Select Case iYearLastArchivTC
                                                Case Is < Date.Today.Year 'lower than the current year
                                                    bTCArchived = True
                                            End Select
                                        End If
                                    End If

                                    ' oTC is filled field by field and then turned into SQL by
                                    ' Add_TransactionCurrent. It is reused for the counterpart
                                    ' below, so any field not reassigned there is shared by both
                                    ' rows.
                                    oTC.bArchived = bTCArchived
                                    oTC.iIdAccount = oAccount1.iIdAccount
                                    oTC.bValidated = chkTickMark.Checked

                                    ' An unticked transaction cannot stay compared, so its
                                    ' compared state is cleared.
                                    If chkTickMark.Checked = False Then
                                        oTC.bCompared = False
                                        oTC.dDateCompared = Nothing
                                    End If
                                    oTC.Kind = kindTC
                                    oTC.dDateReal = cal_transaction_to.Value.Date
                                    oTC.stChequeDecrypted = stChequeDecrypted
                                    oTC.dcAmount = decTCAmount
                                    oTC.iIdThirdParty = iAccount1ThirdPartyId

                                    Dim iIDCB As Integer = Nothing
                                    Dim iIDCheck As Integer = Nothing
                                    Select Case kindTC
                                        ' The payment mode combo holds a card id for the card and
                                        ' withdrawal kinds and a cheque id for Cheque. Other kinds
                                        ' save neither id.
                                        Case TCType.CB, TCType.Cash_Withdrawal, TCType.CBDeferred
                                            iIDCB = CInt(cbPaymentMode.SelectedValue)
                                            iIDCheck = Nothing
                                        Case TCType.Cheque
                                            iIDCB = Nothing
                                            iIDCheck = CInt(cbPaymentMode.SelectedValue)
                                        Case Else
                                            iIDCB = Nothing
                                            iIDCheck = Nothing
                                    End Select

                                    'The value date is the real date for a maturity account
                                    If oAccount1.Kind = AType.Maturity Then
                                        oTC.dDateValue = cal_transaction_to.Value.Date
                                        oTC.iIdCB = Nothing
                                        oTC.iIdCH = Nothing
                                    Else
                                        oTC.dDateValue = dDateValid
                                        oTC.iIdCB = iIDCB
                                        oTC.iIdCH = iIDCheck
                                    End If

                                    ' A new row is marked CopyTCCurrentMemo when a counterpart is
                                    ' created, and has no link kind otherwise. The link ids and
                                    ' the import id are cleared because this is a fresh row.
                                    If chkCreateOtherTC.Checked = True _
                                        AndAlso oAccount1.Kind = AType.Maturity _
                                        AndAlso oAccount1.iIdCurrentAssociated > 0 Then
                                        oTC.IdKind = TCLinkType.CopyTCCurrentMemo
                                    Else
                                        oTC.IdKind = TCLinkType.Vide
                                    End If
                                    oTC.iIdLinkTransaction = Nothing
                                    oTC.iIdLinkTCP = Nothing
                                    oTC.stIdImport = String.Empty

                                    oTC.stNoteDecrypted = txtNote.Text.Trim

                                    'Add the main transaction
                                    stSQLTC = Add_TransactionCurrent(oTC, False)

                                    ' Account 1's SQL is already in stSQLTC, so oTC can now be
                                    ' changed for account 2 without affecting it.
                                    If chkCreateOtherTC.Checked = True _
                                        AndAlso oAccount1.Kind = AType.Maturity _
                                        AndAlso oAccount1.iIdCurrentAssociated > 0 Then
                                        'adapt the transaction to the second account

                                        bTCArchived = False
                                        If dDateLastArchiveAccount2 <> Nothing Then
                                            Dim iYearLastArchivTC As Integer = dDateLastArchiveAccount2.Year

                                            ' For the counterpart, the archive test uses the real
                                            ' date's year rather than dDateValid2.
                                            If cal_transaction_to.Value.Year <= iYearLastArchivTC Then
                                                Select Case iYearLastArchivTC
                                                    Case Is < Date.Today.Year
                                                        bTCArchived = True
                                                End Select
                                            End If
                                        End If

                                        oTC.bArchived = bTCArchived
                                        oTC.iIdAccount = oAccount2.iIdAccount
                                        oTC.dDateValue = dDateValid2
                                        ' Account 2's row gets the converted amount, its own value
                                        ' date and its own third party. Its card and cheque ids
                                        ' are the ones computed for account 1, not the values
                                        ' cleared for a maturity account.
                                        oTC.dcAmount = decTCAmountAccount2
                                        oTC.iIdThirdParty = iAccount2ThirdPartyId
                                        oTC.iIdCB = iIDCB
                                        oTC.iIdCH = iIDCheck
                                        oTC.IdKind = TCLinkType.CopyTCCurrentMemo

                                        ' The link field is emptied when the two accounts use
                                        ' different document directories.
                                        If oAccount1.stDocDirectoryDecrypted <> oAccount2.stDocDirectoryDecrypted Then
                                            oTC.stLinkDecrypted = String.Empty
                                        End If

                                        'Add the second transaction
                                        stSQLTC &= Environment.NewLine & Add_TransactionCurrent(oTC, False)

                                    End If

                                    Dim stError As String = String.Empty

                                    ' Nothing is executed when no SQL was built. After a
                                    ' successful execution, decTCAmount is set to
                                    ' Decimal.MaxValue, a value this test also refuses.
                                    If stSQLTC = String.Empty _
                                        OrElse decTCAmount = Decimal.MaxValue Then GoTo EndProcess

                                    ' Both inserts run in one ExecuteSQLNonQuery call. On failure,
                                    ' stError holds the text shown in the Else branch, and the
                                    ' form is not cleared.
                                    If ExecuteSQLNonQuery(stSQLTC, oConnection, True, False, True, Nothing, stError) = True Then
                                        'Sql successful
                                        decTCAmount = Decimal.MaxValue

                                        'Get the id of the first transaction added
                                        Dim iIdFirstTC As Integer = Get_IdMaxTableNoInDataset(FIELD_DTS_IDTC, New Integer() {oAccount1.iIdAccount}, New String() {FIELD_NAME_IDACCOUNT}, TABLE_NAME_SQL_TRANSACTIONCURRENT, oConnection, oDataSetMain)

                                        If chkCreateOtherTC.Checked = True _
                                            AndAlso oAccount1.Kind = AType.Maturity _
                                            AndAlso oAccount1.iIdCurrentAssociated > 0 Then
                                            'Create the links between the two transactions
                                            stSQLTC = "INSERT INTO " & TABLE_NAME_SQL_TCLINK & " (" & FIELD_IDTC & "," & FIELD_IDTC2 & "," & FIELD_KIND & ") VALUES (" & iIdFirstTC & "," & iIdFirstTC + 1 & "," & CInt(TCLinkType.CopyTCCurrentMemo) & ");"
                                            stSQLTC &= Environment.NewLine & "INSERT INTO " & TABLE_NAME_SQL_TCLINK & " (" & FIELD_IDTC & "," & FIELD_IDTC2 & "," & FIELD_KIND & ") VALUES (" & iIdFirstTC + 1 & "," & iIdFirstTC & "," & CInt(TCLinkType.CopyTCCurrentMemo) & ");"

                                            ExecuteSQLNonQuery(stSQLTC, oConnection, True, True, False)

                                        End If

                                        'Add the new TC in the DataTable containing the cheques and notes
                                        If txtNote.Text.Trim <> String.Empty _
                                            OrElse stChequeDecrypted <> String.Empty Then

                                            ' The in-memory table holds only transactions with a
                                            ' cheque or a note, so rows are added only in that
                                            ' case. The values are passed in the order id,
                                            ' account, kind, real date, cheque, note, and
                                            ' AcceptChanges then marks them unchanged.
                                            oDataSetMain.Tables(TABLE_DTS_TRANSACTION_CURRENT).Rows.Add(iIdFirstTC, oAccount1.iIdAccount, CInt(cmb_operation_type.SelectedValue), cal_transaction_to.Value.Date, oIdCheck, oNote2)
                                            If chkCreateOtherTC.Checked = True _
                                                AndAlso oAccount1.Kind = AType.Maturity _
                                                AndAlso oAccount1.iIdCurrentAssociated > 0 Then
                                                oDataSetMain.Tables(TABLE_DTS_TRANSACTION_CURRENT).Rows.Add(iIdFirstTC + 1, oAccount2.iIdAccount, CInt(cmb_operation_type.SelectedValue), cal_transaction_to.Value.Date, oIdCheck, oNote2)
                                            End If
                                            oDataSetMain.Tables(TABLE_DTS_TRANSACTION_CURRENT).AcceptChanges()
                                        End If

                                        'Events
                                        If aEventUpd.Count > 0 Then
                                            ' The event list is applied once, or twice when a
                                            ' counterpart exists. Each pass points every event at
                                            ' iIdFirstTC plus the pass number, with the real date
                                            ' as deadline, and runs its own SQL. A failure only
                                            ' shows a message, and the loop continues.
                                            Dim iCmptTCMax As Integer = 0
                                            If chkCreateOtherTC.Checked = True _
                                                AndAlso oAccount1.Kind = AType.Maturity _
                                                AndAlso oAccount1.iIdCurrentAssociated > 0 Then
                                                iCmptTCMax = 1
                                            End If

                                            Dim iCmptTCTo As Integer
                                            For iCmptTCTo = 0 To iCmptTCMax
                                                Dim iCmpt As Integer
                                                For iCmpt = 0 To aEventUpd.Count - 1
                                                    Dim EventCur As EventNotificationUpd = aEventUpd.Item(iCmpt)
                                                    EventCur.strEvent.iIdReference = iIdFirstTC + iCmptTCTo
                                                    EventCur.strEvent.dDeadline = cal_transaction_to.Value.Date
                                                    aEventUpd.Item(iCmpt) = EventCur
                                                Next iCmpt

                                                stSQLTC = Get_SQLUpdateEvent(aEventUpd)
                                                If ExecuteSQLNonQuery(stSQLTC, oConnection, True, False, True, Nothing, stError) = False Then
                                                    'Error SQL: display a message
                                                    oMsg.ShowDialog(oRM.GetString("MSGBOXERROR12") & Environment.NewLine & Environment.NewLine & stError, "MSGBOXERRORTITLE12", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                                End If
                                            Next iCmptTCTo
                                        End If

                                        ' Repartition lines are written only for a split
                                        ' transaction, using the same one-or-two pass pattern as
                                        ' the events.
                                        If oTC.iIdCategory = 0 AndAlso aCategoryRepart.Count > 0 Then
                                            'Category repart
                                            Dim iCmptTCMax As Integer = 0
                                            If chkCreateOtherTC.Checked = True _
                                                AndAlso oAccount1.Kind = AType.Maturity _
                                                AndAlso oAccount1.iIdCurrentAssociated > 0 Then
                                                iCmptTCMax = 1
                                            End If

                                            Dim iCmptTCTo As Integer
                                            For iCmptTCTo = 0 To iCmptTCMax
                                                Dim iCmpt As Integer
                                                For iCmpt = 0 To aCategoryRepart.Count - 1
                                                    Dim CategoryRepartCur As CategoryRepart = aCategoryRepart.Item(iCmpt)
                                                    CategoryRepartCur.iIdTC = iIdFirstTC + iCmptTCTo

                                                    'Handle the currency change in the category repart
                                                    If iCmptTCTo = 1 AndAlso oAccount2.stCurrency <> oAccount1.stCurrency _
                                                        AndAlso decRatCurrency1 <> 0 _
                                                        AndAlso decRatCurrency2 <> 0 Then
                                                        ' On the second pass the amounts are converted in
                                                        ' place with the same formula used for the
                                                        ' transaction amount. The first pass's SQL was
                                                        ' already built, so account 1 keeps its original
                                                        ' lines.
                                                        CategoryRepartCur.dcAmount = Math.Round(((CategoryRepartCur.dcAmount * decRatCurrency2) / decRatCurrency1), oAccount2.iNbDecimalMax)
                                                    End If

                                                    aCategoryRepart.Item(iCmpt) = CategoryRepartCur
                                                Next iCmpt

                                                stSQLTC = Get_SQLUpdateCategoryRepart(aCategoryRepart, TCorTCPorTSO.Transaction)
                                                If ExecuteSQLNonQuery(stSQLTC, oConnection, True, False, True, Nothing, stError) = False Then
                                                    'Error SQL: display a message
                                                    oMsg.ShowDialog(oRM.GetString("MSGBOXERROR12") & Environment.NewLine & Environment.NewLine & stError, "MSGBOXERRORTITLE12", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                                End If
                                            Next iCmptTCTo

                                            ' Rounding each line separately can leave the
                                            ' converted lines off the converted total. Example:
                                            ' lines -33.33, -33.33 and -33.34 at a ratio of 1.1
                                            ' become -36.66, -36.66 and -36.67, which sum to
                                            ' -109.99 against a total of -110.00. That gap
                                            ' triggers the adjustment below.
                                            If iCmptTCMax = 1 AndAlso oAccount2.stCurrency <> oAccount1.stCurrency _
                                                AndAlso decRatCurrency1 <> 0 _
                                                AndAlso decRatCurrency2 <> 0 Then

                                                'Adjust the repart lines of account 2 so that their sum is the converted amount
                                                stSQLTC = "SELECT DISTINCT " & FIELD_DTS_TC_REPART_AMOUNT & "," & FIELD_DTS_IDTC & "," & FIELD_DTS_TC_REPART_ID & " FROM " & TABLE_NAME_SQL_TRANSACTIONCURRENT_REPARTITION & " WHERE " & FIELD_DTS_IDTC & "=" & iIdFirstTC + 1 & ";"
                                                ' Account 2's lines are read back from the database
                                                ' into TABLE_DTS_TMP so that their ids and stored
                                                ' amounts are known.
                                                LoadTableBddInTableDts(TABLE_DTS_TMP, stSQLTC, oConnection, oDataSetMain, Nothing)

                                                Dim iCountRows As Integer = oDataSetMain.Tables(TABLE_DTS_TMP).Rows.Count
                                                Dim decTop As Decimal() = New Decimal(iCountRows - 1) {}
                                                Dim rowCur As DataRow
                                                Dim iCmpt As Integer = 0
                                                Dim decSumCheck As Decimal = Nothing
                                                For Each rowCur In oDataSetMain.Tables(TABLE_DTS_TMP).Rows
                                                    decTop(iCmpt) = CDec(rowCur(FIELD_DTS_TC_REPART_AMOUNT))
                                                    decSumCheck += decTop(iCmpt)
                                                    iCmpt += 1
                                                Next

                                                ' Only when the sum differs are new line amounts
                                                ' taken from Get_ApplyRatioRoundExact, given the
                                                ' stored amounts, a ratio of 1, the target total and
                                                ' the decimal count. Each amount is written back in
                                                ' the same row order used to build decTop.
                                                If decSumCheck <> decTCAmountAccount2 Then
                                                    'Calculate the amount for each TC repart line - account 2
                                                    Dim decNewAmountLine As Decimal() = Get_ApplyRatioRoundExact(decTop, 1D, decTCAmountAccount2, oAccount2.iNbDecimalMax)

                                                    Dim stSQLQuery As String = String.Empty
                                                    iCmpt = 0

                                                    For Each rowCur In oDataSetMain.Tables(TABLE_DTS_TMP).Rows
                                                        ' Amounts are formatted with the invariant culture,
                                                        ' so the SQL always uses a dot as decimal separator
                                                        ' whatever the user's regional settings.
                                                        stSQLQuery &= Environment.NewLine & "UPDATE " & TABLE_NAME_SQL_TRANSACTIONCURRENT_REPARTITION & " SET " & FIELD_DTS_TC_REPART_AMOUNT & "=" & decNewAmountLine(iCmpt).ToString(System.Globalization.CultureInfo.InvariantCulture) & " WHERE " & FIELD_DTS_IDTC & "=" & CInt(rowCur(FIELD_DTS_IDTC)) & " AND " & FIELD_NAME_IDTC_REPART & "=" & CInt(rowCur(FIELD_DTS_TC_REPART_ID)) & ";"
                                                        iCmpt += 1
                                                    Next

                                                    ExecuteSQLNonQuery(stSQLQuery, oConnection, True, True, True)
                                                End If
                                                'Temporary table only
                                                oDataSetMain.Tables.Remove(TABLE_DTS_TMP)
                                            End If
                                        End If

                                        ' Markers follow the same one-or-two pass pattern, with
                                        ' each pass assigning the transaction id before its SQL is
                                        ' built.
                                        If aMarkerUpd.Count > 0 Then
                                            'Marker
                                            Dim iCmptTCMax As Integer = 0
                                            If chkCreateOtherTC.Checked = True _
                                                AndAlso oAccount1.Kind = AType.Maturity _
                                                AndAlso oAccount1.iIdCurrentAssociated > 0 Then
                                                iCmptTCMax = 1
                                            End If

                                            Dim iCmptTCTo As Integer
                                            For iCmptTCTo = 0 To iCmptTCMax
                                                Dim iCmpt As Integer
                                                For iCmpt = 0 To aMarkerUpd.Count - 1
                                                    Dim MarkerCur As MarkerUpd = aMarkerUpd.Item(iCmpt)
                                                    MarkerCur.iIdTransaction = iIdFirstTC + iCmptTCTo
                                                    aMarkerUpd.Item(iCmpt) = MarkerCur
                                                Next iCmpt

                                                stSQLTC = Get_SQLUpdateMarker(aMarkerUpd, TCorTCPorTSO.Transaction)
                                                If ExecuteSQLNonQuery(stSQLTC, oConnection, True, False, True, Nothing, stError) = False Then
                                                    'Error SQL: display a message
                                                    oMsg.ShowDialog(oRM.GetString("MSGBOXERROR12") & Environment.NewLine & Environment.NewLine & stError, "MSGBOXERRORTITLE12", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                                End If
                                            Next iCmptTCTo
                                        End If

                                        'Update the interest of the savings account
                                        If oAccount1.Kind = AType.CEL OrElse oAccount1.Kind = AType.CAT Then
                                            ' Interest periods are recomputed only for CEL or CAT
                                            ' accounts whose KindPaid is PaidBlocked, up to today,
                                            ' using iCurrentYear and the current culture.
                                            If oAccount1.KindPaid = APaidType.PaidBlocked Then
                                                UpdatePaidAccountByPeriod(iCurrentYear, oAccount1.iIdAccount, oAccount1.iNbDecimalMax, oAccount1.iNbMonthToDisplayTCP, oAccount1.ValuePeriodByPeriod, oAccount1.PaymentDateByPeriod, Date.Today, System.Globalization.CultureInfo.CurrentCulture, bLoadingGesFine, False)
                                            End If
                                        End If

                                        'Update the interest of the savings account (account 2)
                                        If chkCreateOtherTC.Checked = True _
                                            AndAlso oAccount1.Kind = AType.Maturity _
                                            AndAlso oAccount1.iIdCurrentAssociated > 0 Then
                                            ' The associated account of a counterpart gets the
                                            ' same recomputation when it meets the same
                                            ' conditions.
                                            If oAccount2.Kind = AType.CEL OrElse oAccount2.Kind = AType.CAT Then
                                                If oAccount2.KindPaid = APaidType.PaidBlocked Then
                                                    UpdatePaidAccountByPeriod(iCurrentYear, oAccount2.iIdAccount, oAccount2.iNbDecimalMax, oAccount2.iNbMonthToDisplayTCP, oAccount2.ValuePeriodByPeriod, oAccount2.PaymentDateByPeriod, Date.Today, System.Globalization.CultureInfo.CurrentCulture, bLoadingGesFine, False)
                                                End If
                                            End If
                                        End If

                                        ' oTC.iIdCategory was not changed for the counterpart, so
                                        ' it still gives account 1's category for the summary
                                        ' text.
                                        Dim iCurCat As Integer = Get_SubCategoryData(trvCategories, oTC.iIdCategory).iCategory

                                        Dim stInfo As String

                                        If rb_income.Checked = False Then
                                            stInfo = oRM.GetString("VALIDATEDLASTTRANSACTION")
                                        Else
                                            stInfo = oRM.GetString("SUCCESSFULOPERATION")
                                        End If

                                        Dim stCategoryFullName As String
                                        ' A split transaction has no single category and is
                                        ' labelled SPLITEDTRANSACTION. Otherwise the parent and
                                        ' child node texts are joined with SeparatorSub.
                                        If oTC.iIdCategory = Nothing Then
                                            stCategoryFullName = oRM.GetString("SPLITEDTRANSACTION")
                                        Else
                                            stCategoryFullName = Get_CatNodeFromID(trvCategories, False, iCurCat, 0).Text & SeparatorSub & Get_CatNodeFromID(trvCategories, True, iCurCat, oTC.iIdCategory).Text
                                        End If

                                        ' The summary shows the entered amount, with an expense
                                        ' shown as a positive value and an income negated, in
                                        ' account 1's currency and number formats. It then shows
                                        ' the real date kept in oTC, the third party and the
                                        ' category.
                                        lblLastAdd.Text = stInfo & SpaceEx(2) & cmb_code_expense.Text & SpaceEx(2) & oRM.GetString("AMOUNT") & SpaceEx(1) & FormatNumber_Transaction(If(rb_income.Checked = False, Math.Abs(nud_frequency.Value), -Math.Abs(nud_frequency.Value)), oAccount1.iNbDecimalMax, oAccount1.iNbDecimalDisplay, True, False) & SpaceEx(1) & oAccount1.stCurrency & SpaceEx(2) & oRM.GetString("DATE") & SpaceEx(1) & oTC.dDateReal.ToShortDateString & Environment.NewLine & oRM.GetString("THIRDPARTY") & ":" & SeparatorSub & stIdTP & Environment.NewLine & oRM.GetString("CATEGORY") & ":" & SeparatorSub & stCategoryFullName

                                        Presentation_LastDataAdd(lblLastAdd)

                                        'Clear the form and return to it
                                        txt_amount_to.Text = String.Empty
                                        ' The form is cleared for the next entry instead of being
                                        ' closed, so every control and pending list used by the
                                        ' checks above is reset here.
                                        chkValueDate.Checked = False
                                        lblDateValue.Visible = False
                                        dtp_date_budget.Visible = False
                                        dtp_date_budget.Checked = False

                                        ' A split entry is saved only once. The form then returns
                                        ' to plain add mode and re-enables both direction buttons,
                                        ' and chkValueDate is shown again unless account 1 is a
                                        ' maturity account.
                                        If eFormType = FormType.SplitTransaction Then
                                            If oAccount1.Kind <> AType.Maturity Then
                                                chkValueDate.Visible = True
                                            End If
                                            eFormType = FormType.ADD_NEW
                                            rb_income.Enabled = True
                                            radExpense.Enabled = True
                                        End If

                                        nud_frequency.Value = 0
                                        cbThirdParty.Text = String.Empty
                                        ' bGlobalInProgress is raised only while the third-party
                                        ' combo is cleared, and lowered right after.
                                        AccountBookVariable.bGlobalInProgress = True
                                        cbThirdParty.SelectedIndex = -1
                                        AccountBookVariable.bGlobalInProgress = False
                                        GetPaymentMode()
                                        GetBank()
                                        chkTickMark.Checked = False
                                        txtNote.Text = String.Empty
                                        Select_Marker()

                                        ' The pending address, marker and event lists and
                                        ' oEventCur are emptied, so nothing from this save is
                                        ' applied again to the next one.
                                        aAddressUpd.Clear()
                                        aMarkerUpd.Clear()
                                        aEventUpd.Clear()
                                        oEventCur = Nothing

                                        Get_Categories()
                                        TVMarkerLoad(trvMarker)
                                        Get_Events()

                                        ' The direction is restored to the default kept in
                                        ' pnlDirection.Tag by calling the radio handler directly.
                                        If rb_income.Checked <> CBool(pnlDirection.Tag) Then
                                            cDataTC_RadioChanged(Nothing, Nothing)
                                        End If

                                        trvCategories.SelectedNode = trvCategories.Nodes.Item(0)

                                        trvCategories.Select()
                                        ' For cheques, the next number is pre-filled with
                                        ' GetNumeroCheque. Focus goes to the number field for EGV
                                        ' and to the date field for every other kind.
                                        If kindTC = TCType.Cheque Then
                                            txt_amount_to.Text = GetNumeroCheque()
                                        End If
                                        If kindTC = TCType.EGV Then
                                            'Select the cheque number for the next transaction creation.
                                            txt_amount_to.Select()
                                        Else
                                            'Select the date control
                                            cal_transaction_to.Select()
                                        End If

                                    Else
                                        'Error SQL: display a message
                                        oMsg.ShowDialog(oRM.GetString("MSGBOXERROR12") & Environment.NewLine & Environment.NewLine & stError, "MSGBOXERRORTITLE12", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                    End If

                                Case FormType.MODIF

                                    'If the compared transaction is changed, it is no longer compared.
                                    If oTC.bCompared = True Then
                                        If chkTickMark.Checked = False OrElse oTC.dcAmount <> decTCAmount Then
                                            oTC.bCompared = False
                                            oTC.dDateCompared = Nothing
                                        End If
                                    End If

                                    ' For a PaidAccount link with a link id, any change of amount
                                    ' or value date ticks chkTickMark. Otherwise, a validated
                                    ' transaction whose amount changes is unticked. The checkbox
                                    ' is read when the UPDATE is built, so this step must come
                                    ' first.
                                    If oTC.IdKind = TCLinkType.PaidAccount _
                                        AndAlso oTC.iIdLinkTransaction > 0 Then
                                        If oTC.dcAmount <> decTCAmount _
                                            OrElse oTC.dDateValue <> dtp_date_budget.Value Then chkTickMark.Checked = True
                                    ElseIf oTC.bValidated = True _
                                        AndAlso oTC.dcAmount <> decTCAmount Then
                                        chkTickMark.Checked = False
                                    End If

                                    'Modification of the transaction : preparation of SQL begin.
                                    Dim stLinkEncrypted_Mod As String = String.Empty
                                    Dim stLinkEncrypted2_Mod As String = String.Empty
                                    ' The stored link text is re-encrypted with account 1's
                                    ' instance for the update.
                                    If oTC.stLinkDecrypted <> String.Empty Then
                                        stLinkEncrypted_Mod = stEncrypt.EncryptData(oTC.stLinkDecrypted)
                                        stLinkEncrypted2_Mod = stEncryptAcc2.EncryptData(oTC.stLinkDecrypted)
                                    End If

                                    'Set the archive flag of the transaction
                                    oTC.bArchived = False
                                    If dDateLastArchiveAccount1 <> Nothing Then
                                        Dim iYearLastArchivTC As Integer = dDateLastArchiveAccount1.Year

                                        If dtp_date_budget.Value.Year <= iYearLastArchivTC Then
                                            Select Case iYearLastArchivTC
                                                Case Is < Date.Today.Year
                                                    oTC.bArchived = True
                                            End Select
                                        End If
                                    End If

                                    Dim stDateCompared As String
                                    ' A compared date of Nothing writes NULL. Any other date is
                                    ' formatted with FormatDate_DateToBdd.
                                    If oTC.dDateCompared = Nothing Then
                                        stDateCompared = "," & FIELD_DTS_COMPARED & "=NULL"
                                    Else
                                        stDateCompared = String.Concat("," & FIELD_DTS_COMPARED & "='", FormatDate_DateToBdd(oTC.dDateCompared), "'")
                                    End If

                                    ' The SET list is built first without the UPDATE keyword, the
                                    ' optional columns are appended, and the whole list is wrapped
                                    ' into UPDATE … WHERE at the end.
                                    stSQLTC = FIELD_NAME_Archived & "=" & Get_BoolToSQL(oTC.bArchived) & _
                                        "," & FIELD_NAME_Validated & "=" & Get_BoolToSQL(chkTickMark.Checked) & _
                                        "," & FIELD_DTS_TC_COMPARED & "=" & Get_BoolToSQL(oTC.bCompared) & _
                                        "," & FIELD_DTS_IDACCOUNT & "=" & oAccount1.iIdAccount & _
                                        "," & FIELD_DTS_REALDATE & "='" & FormatDate_DateToBdd(cal_transaction_to.Value) & _
                                        "'," & FIELD_DTS_VALUEDATE & "='" & FormatDate_DateToBdd(dtp_date_budget.Value) & _
                                        "'" & stDateCompared & _
                                        "," & FIELD_DTS_KIND & "=" & CInt(cmb_operation_type.SelectedValue) & _
                                        "," & FIELD_DTS_AMOUNT & "=" & decTCAmount.ToString(System.Globalization.CultureInfo.InvariantCulture) & _
                                        "," & FIELD_DTS_TC_CATEGORY & "=" & oTC.iIdCategory

                                    ' Cheque sets only the cheque id and leaves the card id
                                    ' untouched. Other kinds set the card id and clear the cheque
                                    ' id. With no payment mode, or on a maturity account,
                                    ' FIELD_NAME_Null_IDCB_IDCH is appended.
                                    If cbPaymentMode.Text <> String.Empty AndAlso oAccount1.Kind <> AType.Maturity Then
                                        If kindTC = TCType.Cheque Then
                                            stSQLTC &= "," & FIELD_DTS_IDCH & "=" & CInt(cbPaymentMode.SelectedValue)
                                        Else
                                            stSQLTC &= "," & FIELD_DTS_IDCB & "=" & CInt(cbPaymentMode.SelectedValue) & "," & FIELD_DTS_IDCH & "=NULL"
                                        End If
                                    Else
                                        stSQLTC &= FIELD_NAME_Null_IDCB_IDCH
                                    End If

                                    If stChequeEncrypted <> String.Empty Then
                                        stSQLTC &= "," & FIELD_NAME_CHECK & "='" & stChequeEncrypted & "'"
                                    Else
                                        stSQLTC &= "," & FIELD_NAME_CHECK & "=NULL"
                                    End If

                                    ' When bThirdPartyLocked is True, the third-party column is
                                    ' left out of the update and the stored value is kept.
                                    If bThirdPartyLocked = False Then
                                        If iAccount1ThirdPartyId > 0 Then
                                            stSQLTC &= "," & FIELD_DTS_TC_THIRDPARTY & "=" & iAccount1ThirdPartyId
                                        Else
                                            stSQLTC &= "," & FIELD_DTS_TC_THIRDPARTY & "=NULL"
                                        End If
                                    End If

                                    If stLinkEncrypted_Mod <> String.Empty Then
                                        stSQLTC &= "," & FIELD_DTS_LINKSECUTIYIMPORT & "='" & stLinkEncrypted_Mod & "'"
                                    Else
                                        stSQLTC &= "," & FIELD_DTS_LINKSECUTIYIMPORT & "=NULL"
                                    End If

                                    If stNoteEncrypted <> String.Empty Then
                                        stSQLTC &= "," & FIELD_NAME_NOTE & "='" & stNoteEncrypted & "'"
                                    Else
                                        stSQLTC &= "," & FIELD_NAME_NOTE & "=NULL"
                                    End If

                                    stSQLTC = "UPDATE " & TABLE_NAME_SQL_TRANSACTIONCURRENT & " SET " & stSQLTC & " WHERE " & FIELD_DTS_IDTC & "=" & oTC.iIdTransaction & ";"

                                    ' A transaction with a category has its repartition lines
                                    ' deleted, while a split one gets the pending repartition SQL
                                    ' appended. Everything, including events and markers, then
                                    ' runs as one batch.
                                    If oTC.iIdCategory > 0 Then
                                        stSQLTC &= Environment.NewLine & "DELETE FROM " & TABLE_NAME_SQL_TRANSACTIONCURRENT_REPARTITION & " WHERE " & FIELD_DTS_IDTC & "=" & oTC.iIdTransaction & ";"
                                    Else
                                        If aCategoryRepart.Count > 0 Then
                                            stSQLTC &= Environment.NewLine & Get_SQLUpdateCategoryRepart(aCategoryRepart, TCorTCPorTSO.Transaction)
                                        End If
                                    End If

                                    'Update the events and markers
                                    If aEventUpd.Count > 0 Then
                                        Dim iCmptEvent As Integer
                                        ' Events are attached to the existing transaction id and
                                        ' the new real date before their SQL is built.
                                        For iCmptEvent = 0 To aEventUpd.Count - 1
                                            Dim EventCur As EventNotificationUpd = aEventUpd.Item(iCmptEvent)
                                            EventCur.strEvent.iIdReference = oTC.iIdTransaction
                                            EventCur.strEvent.dDeadline = cal_transaction_to.Value.Date
                                            aEventUpd.Item(iCmptEvent) = EventCur
                                        Next iCmptEvent
                                        stSQLTC &= Environment.NewLine & Get_SQLUpdateEvent(aEventUpd)
                                    End If

                                    If aMarkerUpd.Count > 0 Then
                                        stSQLTC &= Environment.NewLine & Get_SQLUpdateMarker(aMarkerUpd, TCorTCPorTSO.Transaction)
                                    End If

                                    Dim stError As String = String.Empty
                                    If ExecuteSQLNonQuery(stSQLTC, oConnection, True, False, True, Nothing, stError) = True Then
                                        'Sql modification successful

                                        'Modification of the cheque # and/or the note
                                        If stChequeDecrypted <> oTC.stChequeDecrypted _
                                            OrElse txtNote.Text.Trim <> oTC.stNoteDecrypted Then

                                            If oTC.stChequeDecrypted = String.Empty _
                                                AndAlso oTC.stNoteDecrypted = String.Empty Then
                                                oDataSetMain.Tables(TABLE_DTS_TRANSACTION_CURRENT).Rows.Add(oTC.iIdTransaction, oAccount1.iIdAccount, CInt(cmb_operation_type.SelectedValue), cal_transaction_to.Value.Date, oIdCheck, oNote2)
                                                oDataSetMain.Tables(TABLE_DTS_TRANSACTION_CURRENT).AcceptChanges()
                                            Else
                                                'Modify the data table.
                                                Dim rowFound As System.Data.DataRow = oDataSetMain.Tables(TABLE_DTS_TRANSACTION_CURRENT).Rows.Find(oTC.iIdTransaction)
                                                If rowFound IsNot Nothing Then
                                                    If stChequeDecrypted <> String.Empty OrElse txtNote.Text.Trim <> String.Empty Then
                                                        rowFound.BeginEdit()
                                                        rowFound.Item(FIELD_NAME_IDACCOUNT) = oAccount1.iIdAccount
                                                        ' FIELD_DTS_IDPAYMENTMODE receives the selected kind
                                                        ' as a string.
                                                        rowFound.Item(FIELD_DTS_IDPAYMENTMODE) = CInt(cmb_operation_type.SelectedValue).ToString
                                                        rowFound.Item(FIELD_DTS_REALDATE) = cal_transaction_to.Value
                                                        rowFound.Item(FIELD_DTS_CHECK) = oIdCheck
                                                        rowFound.Item(FIELD_DTS_NOTE) = oNote2
                                                        rowFound.EndEdit()
                                                        rowFound.AcceptChanges()
                                                    Else
                                                        rowFound.Delete()
                                                        oDataSetMain.Tables(TABLE_DTS_TRANSACTION_CURRENT).AcceptChanges()
                                                    End If
                                                End If
                                            End If
                                        End If

                                        'Update the interest of the savings account
                                        If oAccount1.Kind = AType.CEL OrElse oAccount1.Kind = AType.CAT Then
                                            If oAccount1.KindPaid = APaidType.PaidBlocked Then
                                                UpdatePaidAccountByPeriod(iCurrentYear, oAccount1.iIdAccount, oAccount1.iNbDecimalMax, oAccount1.iNbMonthToDisplayTCP, oAccount1.ValuePeriodByPeriod, oAccount1.PaymentDateByPeriod, Date.Today, System.Globalization.CultureInfo.CurrentCulture, bLoadingGesFine, False)
                                            End If
                                        End If

                                        ' The follow-up work depends on the link kind stored on
                                        ' oTC, which this save does not change.
                                        Select Case oTC.IdKind
                                            Case TCLinkType.PaidAccount
                                                If oAccount1.Kind = AType.CEL OrElse oAccount1.Kind = AType.CAT Then
                                                    ' Only a CEL or CAT account paid manually, with
                                                    ' iIdLinkTransaction equal to -1, rewrites the
                                                    ' account's initial balance and its date from this
                                                    ' transaction. This happens only when the amount or
                                                    ' the value date changed.
                                                    If oAccount1.KindPaid = APaidType.PaidManual AndAlso oTC.iIdLinkTransaction = -1 Then
                                                        If oTC.dcAmount <> decTCAmount _
                                                            OrElse oTC.dDateValue <> dtp_date_budget.Value Then
                                                            stSQLTC = "UPDATE " & TABLE_NAME_SQL_ACCOUNT & " SET " & FIELD_DTS_INITIALBAL & "=" & decTCAmount.ToString(System.Globalization.CultureInfo.InvariantCulture) & "," & FIELD_DTS_INITIALBAL2 & "='" & FormatDate_DateToBdd(dtp_date_budget.Value) & "' WHERE " & FIELD_NAME_IDACCOUNT & "=" & oAccount1.iIdAccount & ";"
                                                            ExecuteSQLNonQuery(stSQLTC, oConnection, True, True, True)
                                                            oAccount1.dDateBeginToTerm = dtp_date_budget.Value.Date
                                                            oAccount1.dcInitialBalance = decTCAmount

                                                            ' The account in the account-management plugin's
                                                            ' tree is replaced by the updated oAccount1, found
                                                            ' by classification id and crypted name. The term
                                                            ' schedule is rebuilt afterwards.
                                                            Dim tvAccount As TreeView = CType(Get_Plugin(ACCOUNTMANAGEMENT, True).ReturnControlOfItems, TreeView)
                                                            tvAccount.Nodes.Item(oAccount1.iIdClassification.ToString).Nodes.Item(oAccount1.stNameCrypted).Tag = oAccount1
                                                            UpdatePaidAccountToTerm(oAccount1.iIdAccount, oAccount1.iNbDecimalMax, oAccount1.iNbMonthToDisplayTCP, oAccount1.dDateBeginToTerm, oAccount1.dcInitialBalance, oAccount1.iNbMOnthToTerm, oAccount1.dcRateToTerm, False)
                                                        End If
                                                    End If
                                                End If
                                            Case TCLinkType.TCCurrent, TCLinkType.CopyTCCurrentMemo
                                                If oTC.iIdLinkTransaction > 0 Then

                                                    ' A TCCurrent counterpart holds the opposite sign,
                                                    ' and a CopyTCCurrentMemo copy holds the same sign.
                                                    ' Example: account 1 at -100 gives 100 for TCCurrent
                                                    ' and -100 for a copy, after any currency conversion
                                                    ' done earlier.
                                                    If oTC.IdKind = TCLinkType.TCCurrent Then
                                                        decTCAmountAccount2 = -decTCAmountAccount2
                                                    End If

                                                    transAccount2.bArchived = False
                                                    ' Account 2's archive flag is compared with the
                                                    ' value date typed for account 1, not with the
                                                    ' counterpart's own value date, which is moved only
                                                    ' further down.
                                                    If dDateLastArchiveAccount2 <> Nothing Then
                                                        Dim iYearLastArchivTC As Integer = dDateLastArchiveAccount2.Year

                                                        If dtp_date_budget.Value.Year <= iYearLastArchivTC Then
                                                            Select Case iYearLastArchivTC
                                                                Case Is < Date.Today.Year
                                                                    transAccount2.bArchived = True
                                                            End Select
                                                        End If
                                                    End If

                                                    ' A compared or validated counterpart whose amount
                                                    ' no longer matches loses that state, as on account
                                                    ' 1.
                                                    If transAccount2.bCompared = True _
                                                        AndAlso transAccount2.dcAmount <> decTCAmountAccount2 Then
                                                        transAccount2.bCompared = False
                                                        transAccount2.dDateCompared = Nothing
                                                    End If

                                                    If transAccount2.dDateCompared = Nothing Then
                                                        stDateCompared = "," & FIELD_DTS_COMPARED & "=NULL"
                                                    Else
                                                        stDateCompared = String.Concat("," & FIELD_DTS_COMPARED & "='", FormatDate_DateToBdd(transAccount2.dDateCompared), "'")
                                                    End If

                                                    Dim stThirdPartyAccount2Transaction As String = String.Empty

                                                    ' Within this branch the test amounts to oTC.IdKind
                                                    ' = TCLinkType.TCCurrent. Only then is the
                                                    ' counterpart's third party written, using the id
                                                    ' obtained from CtrlAdd_ThirdParty above.
                                                    If eFormType = FormType.MODIF _
                                                        AndAlso oTC.IdKind = TCLinkType.TCCurrent _
                                                        AndAlso oTC.iIdLinkTransaction > 0 Then
                                                        stThirdPartyAccount2Transaction = "," & FIELD_DTS_TC_THIRDPARTY & "=" & iLinkTransactionAccount2ThirdPartyId
                                                    End If

                                                    If transAccount2.bValidated = True _
                                                        AndAlso transAccount2.dcAmount <> decTCAmountAccount2 Then
                                                        transAccount2.bValidated = False
                                                    End If

                                                    Dim stAmountLinkedTransactionAccount2 As String = String.Empty

                                                    ' The counterpart's amount column is written only
                                                    ' when account 1's amount changed.
                                                    If oTC.dcAmount <> decTCAmount Then
                                                        stAmountLinkedTransactionAccount2 = "," & FIELD_DTS_AMOUNT & "=" & decTCAmountAccount2.ToString(System.Globalization.CultureInfo.InvariantCulture)
                                                    End If

                                                    Dim stDateTransactionAccount2 As String = String.Empty
                                                    ' The counterpart's value date moves to the new real
                                                    ' date when it would fall before that date, and
                                                    ' always when account 2 is a maturity account.
                                                    ' Otherwise the stored value date is kept.
                                                    If transAccount2.dDateValue < cal_transaction_to.Value.Date OrElse oAccount2.Kind = AType.Maturity Then
                                                        stDateTransactionAccount2 = "," & FIELD_DTS_VALUEDATE & "='" & FormatDate_DateToBdd(cal_transaction_to.Value) & "'"
                                                    End If

                                                    ' The counterpart always gets the new real date and
                                                    ' the recomputed flags. The value date, amount and
                                                    ' third party are included only when they were set
                                                    ' above.
                                                    stSQLTC = "UPDATE " & TABLE_NAME_SQL_TRANSACTIONCURRENT & " SET " & FIELD_NAME_Archived & "=" & Get_BoolToSQL(transAccount2.bArchived) & _
                                                        "," & FIELD_NAME_Validated & "=" & Get_BoolToSQL(transAccount2.bValidated) & _
                                                        "," & FIELD_DTS_TC_COMPARED & "=" & Get_BoolToSQL(transAccount2.bCompared) & _
                                                        stDateCompared & _
                                                        "," & FIELD_DTS_REALDATE & "='" & FormatDate_DateToBdd(cal_transaction_to.Value) & "'" & _
                                                        stDateTransactionAccount2 & _
                                                        stAmountLinkedTransactionAccount2 & _
                                                        stThirdPartyAccount2Transaction & _
                                                        " WHERE " & FIELD_DTS_IDTC & "=" & oTC.iIdLinkTransaction & ";"

                                                    ExecuteSQLNonQuery(stSQLTC, oConnection, True, True, False)

                                                    Dim bAddRepartCateg As Boolean = False
                                                    ' A counterpart with its own category needs nothing
                                                    ' more. A split counterpart is checked against the
                                                    ' sum of its repartition lines in the database when
                                                    ' the amount changed.
                                                    If transAccount2.iIdCategory > 0 Then
                                                        'Nothing to do because the TC modification is already done
                                                        bAddRepartCateg = True
                                                    ElseIf oTC.dcAmount <> decTCAmount Then
                                                        stSQLTC = "SELECT SUM(" & FIELD_DTS_TC_REPART_AMOUNT & ") FROM " & TABLE_NAME_SQL_TRANSACTIONCURRENT_REPARTITION & " WHERE " & FIELD_DTS_IDTC & "=" & oTC.iIdLinkTransaction & ";"
                                                        Dim oObject As Object = Nothing
                                                        ExecuteSQLScalar(stSQLTC, oConnection, oObject, True, Nothing)
                                                        Dim decSumCategoryRepart As Decimal = CDec(oObject)

                                                        ' When the line sum no longer equals the new
                                                        ' counterpart amount, the user is told, and a second
                                                        ' F_TC opens in modification through ModifyCopy with
                                                        ' the new amount so the lines can be corrected.
                                                        ' bAddRepartCateg then stays False, so the interest
                                                        ' update is skipped.
                                                        If decSumCategoryRepart = decTCAmountAccount2 Then
                                                            bAddRepartCateg = True
                                                        Else
                                                            oMsg.ShowDialog(String.Concat(String.Format(oRM.GetString("MESSAGEUNEQUALTOTALAMOUNT"), oAccount2.stNameDecrypted.ToUpper), Environment.NewLine, Environment.NewLine, oRM.GetString("UPDATEAMOUNTTOTAL")), oRM.GetString("UPDATEAMOUNTTITLE"), MessageBoxButtons.OK, MessageBoxIcon.Information)
                                                            'Launch the modification of the second transaction

                                                            Application.DoEvents()
                                                            Dim fTCCopy As New F_TC
                                                            fTCCopy.eFormType = FormType.MODIF
                                                            fTCCopy.oHandleParent = Me.Handle

                                                            transAccount2.dcAmount = decTCAmountAccount2
                                                            fTCCopy.ModifyCopy(transAccount2, True, True, 0D, False)
                                                        End If
                                                    Else
                                                        bAddRepartCateg = True
                                                    End If

                                                    If bAddRepartCateg = True _
                                                        AndAlso oAccount2.iIdAccount > 0 Then
                                                        If oAccount2.Kind = AType.CEL OrElse oAccount2.Kind = AType.CAT Then
                                                            If oAccount2.KindPaid = APaidType.PaidBlocked Then
                                                                UpdatePaidAccountByPeriod(iCurrentYear, oAccount2.iIdAccount, oAccount2.iNbDecimalMax, oAccount2.iNbMonthToDisplayTCP, oAccount2.ValuePeriodByPeriod, oAccount2.PaymentDateByPeriod, Date.Today, System.Globalization.CultureInfo.CurrentCulture, bLoadingGesFine, False)
                                                            End If
                                                        End If
                                                    End If

                                                End If

                                            Case TCLinkType.StockTitles, TCLinkType.StockTitlesDepositWithdrawal, TCLinkType.SuppliesStockTitles, TCLinkType.CopyInvestStock
                                                'Update the securities transaction only if the amount or the dates have changed.
                                                If oTC.iIdLinkTransaction > 0 Then
                                                    ' Nothing happens when the amount, real date and
                                                    ' value date are all unchanged. Otherwise the user
                                                    ' is asked, with Yes as default, whether to update
                                                    ' the securities transaction.
                                                    If oTC.dcAmount = decTCAmount _
                                                        AndAlso oTC.dDateReal = cal_transaction_to.Value _
                                                        AndAlso oTC.dDateValue = dtp_date_budget.Value Then
                                                        'Nothing to do.
                                                    Else
                                                        If oMsg.ShowDialog(oRM.GetString("MESSAGEMODIFSECURITIESACCOUNT"), oRM.GetString("MSGBOXINFORMATION"), MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then
                                                            Application.DoEvents()
                                                            stSQLTC = String.Empty
                                                            Dim oTSOData As TransactionSecurityOrigin = Get_TSOData(oTC.iIdLinkTransaction)
                                                            If oTC.IdKind = TCLinkType.StockTitles _
                                                                OrElse oTC.IdKind = TCLinkType.SuppliesStockTitles _
                                                                OrElse oTC.IdKind = TCLinkType.CopyInvestStock Then
                                                                If oTC.dDateReal <> cal_transaction_to.Value _
                                                                    OrElse oTC.dDateValue <> dtp_date_budget.Value Then
                                                                    'The securities transaction keeps its time of day
                                                                    Dim dTempDateSecurityTS As Date = New Date(cal_transaction_to.Value.Year, cal_transaction_to.Value.Month, cal_transaction_to.Value.Day, oTSOData.dDate.Hour, oTSOData.dDate.Minute, 0)
                                                                    stSQLTC = "UPDATE " & TABLE_NAME_SQL_TRANSACTION_SECURITY & " SET " & FIELD_DTS_DATE & "='" & FormatDate_TimeToBdd(dTempDateSecurityTS) & "'," & FIELD_DTS_VALUEDATE & "='" & FormatDate_DateToBdd(dtp_date_budget.Value) & "' WHERE " & FIELD_NAME_IDTS & "=" & oTSOData.iIdTSO & ";"
                                                                End If
                                                            End If
                                                            ' Deposit and withdrawal links write the real date
                                                            ' through FormatDate_DateToBdd, without keeping a
                                                            ' time of day.
                                                            If oTC.IdKind = TCLinkType.StockTitlesDepositWithdrawal Then
                                                                If oTC.dDateReal <> cal_transaction_to.Value _
                                                                    OrElse oTC.dDateValue <> dtp_date_budget.Value Then
                                                                    stSQLTC = "UPDATE " & TABLE_NAME_SQL_TRANSACTION_SECURITY & " SET " & FIELD_DTS_DATE & "='" & FormatDate_DateToBdd(cal_transaction_to.Value) & "'," & FIELD_DTS_VALUEDATE & "='" & FormatDate_DateToBdd(dtp_date_budget.Value) & "' WHERE " & FIELD_NAME_IDTS & "=" & oTSOData.iIdTSO & ";"
                                                                End If
                                                            End If
                                                            'Modify the amount line of the securities transaction if there is only one line.
                                                            If oTC.dcAmount <> decTCAmount Then
                                                                Dim stSQLSecurity As String = "SELECT * FROM " & TABLE_NAME_SQL_TRANSACTIONSECURITY_REPART & " WHERE " & FIELD_NAME_IDTS & "=" & oTSOData.iIdTSO & ";"
                                                                LoadTableBddInTableDts(TABLE_NAME_SQL_TRANSACTIONSECURITY_REPART, stSQLSecurity, oConnection, oDataSetMain, Nothing)

                                                                Dim stCurrencySecurity As String = String.Empty
                                                                ' The amount is changed only when the securities
                                                                ' transaction has exactly one repartition line. Its
                                                                ' currency and decimal count are read from that
                                                                ' line.
                                                                If oDataSetMain.Tables(TABLE_NAME_SQL_TRANSACTIONSECURITY_REPART).Rows.Count = 1 Then
                                                                    stCurrencySecurity = oDataSetMain.Tables(TABLE_NAME_SQL_TRANSACTIONSECURITY_REPART).Rows(0).Item(FIELD_TSR_CURRENCY).ToString
                                                                    Dim iNbDecimalSecurity As Integer = CInt(oDataSetMain.Tables(TABLE_NAME_SQL_TRANSACTIONSECURITY_REPART).Rows(0).Item(FIELD_TSR_NBDECIMAL))

                                                                    oDataSetMain.Tables.Remove(TABLE_NAME_SQL_TRANSACTIONSECURITY_REPART)

                                                                    Dim decRatCurrencyTS1 As Decimal = 1
                                                                    Dim decRatCurrencyTS2 As Decimal = 1

                                                                    'Value in the currency of the security
                                                                    Dim decAmountCurrAccount2 As Decimal
                                                                    ' The amount is converted into the security's
                                                                    ' currency using rates at the real date. Example:
                                                                    ' 200 with TS1 = 1 and TS2 = 0.9 gives 180, rounded
                                                                    ' to the security's decimals. A rate that is not
                                                                    ' above 0 leaves the amount as Nothing, and a
                                                                    ' warning is shown instead of an update.
                                                                    If oAccount1.stCurrency = stCurrencySecurity Then
                                                                        'No currency conversion
                                                                        decAmountCurrAccount2 = decTCAmount
                                                                    Else
                                                                        decRatCurrencyTS1 = Get_CurrencyDateValueData(oAccount1.stCurrency, cal_transaction_to.Value)
                                                                        decRatCurrencyTS2 = Get_CurrencyDateValueData(stCurrencySecurity, cal_transaction_to.Value)

                                                                        If decRatCurrencyTS1 > 0 AndAlso decRatCurrencyTS2 > 0 Then
                                                                            decAmountCurrAccount2 = Math.Round(((decTCAmount * decRatCurrencyTS2) / decRatCurrencyTS1), iNbDecimalSecurity)
                                                                        Else
                                                                            decAmountCurrAccount2 = Nothing
                                                                        End If
                                                                    End If

                                                                    If decAmountCurrAccount2 <> Nothing Then
                                                                        stSQLTC &= Environment.NewLine & "UPDATE " & TABLE_NAME_SQL_TRANSACTIONSECURITY_REPART & " SET " & FIELD_TSR_AMOUNT & "=" & decAmountCurrAccount2.ToString(System.Globalization.CultureInfo.InvariantCulture) & " WHERE " & FIELD_NAME_IDTS & "=" & oTSOData.iIdTSO & ";"
                                                                    Else
                                                                        'Missing value: display a message
                                                                        oMsg.ShowDialog(oRM.GetString("MESSAGEMISSINGVALUECURRENCY"), oRM.GetString("MSGBOXINFORMATION"), MessageBoxButtons.OK, MessageBoxIcon.Warning)
                                                                    End If
                                                                End If
                                                            End If

                                                            ' After the update, the securities data is rebuilt
                                                            ' through SecurityTSBuild with the parameter id read
                                                            ' from XmlDocReference. The end time
                                                            ' Date.Today.AddDays(1).AddMinutes(-1) is 23:59 of
                                                            ' today.
                                                            If stSQLTC <> String.Empty Then
                                                                ExecuteSQLNonQuery(stSQLTC, oConnection, True, True, True)
                                                                Dim iIdParameterSecurity As Integer = GetXml_KeyInteger(XmlDocReference, KEY_TAG_PLUGIN_PARAMETER_IDSECURITY, String.Empty)
                                                                SecurityTSBuild(iIdParameterSecurity, iCurrentYear, SQL_PLUGIN_SECURITY_FULL_NAME, SERVICE_NAME_SQL_SECURITY_WRITE, Date.Today.AddDays(1).AddMinutes(-1), True, False, True, Nothing, True, Nothing, True)
                                                            End If
                                                        End If
                                                    End If
                                                End If
                                        End Select

                                        'Update the periodic transaction linked to this transaction
                                        If bUpdateMaturity = True _
                                            AndAlso oTC.iIdLinkTCP > 0 _
                                            AndAlso oTC.dcAmount <> decTCAmount Then
                                            ' The linked periodic transaction is updated only when
                                            ' bUpdateMaturity is set, a link exists and the amount
                                            ' changed. If it has its own TCCurrent or
                                            ' CopyTCCurrentMemo link, that one is loaded as
                                            ' tcpLinked.
                                            Dim tcpMat As TransactionPeriodic = Get_TCPData(oTC.iIdLinkTCP)
                                            Dim tcpLinked As New TransactionPeriodic

                                            If tcpMat.IdKind = CType(TCLinkType.CopyTCCurrentMemo, TCLinkType) _
                                                OrElse tcpMat.IdKind = TCLinkType.TCCurrent Then
                                                If tcpMat.iIdLinkTransaction > 0 Then
                                                    tcpLinked = Get_TCPData(tcpMat.iIdLinkTransaction)
                                                End If
                                            End If

                                            ' Propagation is offered when the periodic transaction
                                            ' has no end date, or when
                                            ' Get_TCPNbFromDateRefToDateEnd still gives a positive
                                            ' count from the real date to its end date.
                                            Dim iDaysNumberOfDiffInMonth As Integer = Get_TCPNbFromDateRefToDateEnd(tcpMat.dDateBegin, tcpMat.dDateEnd, cal_transaction_to.Value.Date, tcpMat.Kind)
                                            If tcpMat.dDateEnd = Nothing _
                                                OrElse (tcpMat.dDateEnd <> Nothing _
                                                AndAlso iDaysNumberOfDiffInMonth > 0) Then

                                                If oMsg.ShowDialog(oRM.GetString("MESSAGEPROPAGATEMATURITY"), oRM.GetString("MSGBOXINFORMATION"), MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then
                                                    Application.DoEvents()
                                                    ' The linked periodic amount is recomputed from
                                                    ' decTCAmount, with the opposite sign for TCCurrent
                                                    ' and the same sign otherwise, and no currency
                                                    ' conversion.
                                                    If tcpMat.IdKind = TCLinkType.TCCurrent Then
                                                        decTCAmountAccount2 = -decTCAmount
                                                    Else
                                                        decTCAmountAccount2 = decTCAmount
                                                    End If

                                                    ' Repartition data is loaded for the main and linked
                                                    ' periodic ids, joined with SeparatorComputing, when
                                                    ' either of them is split.
                                                    If tcpMat.iIdCategory = 0 OrElse (tcpLinked.iIdCategory = Nothing AndAlso tcpLinked.iIdTransaction > 0) Then
                                                        'Load the category repartition of the periodic transactions.
                                                        Dim stIdTransactionAccount1And2 As String = tcpMat.iIdTransaction.ToString
                                                        If tcpLinked.iIdTransaction > 0 Then
                                                            stIdTransactionAccount1And2 = stIdTransactionAccount1And2 & SeparatorComputing & tcpLinked.iIdTransaction.ToString
                                                        End If

                                                        Load_DataTableForTCP(stIdTransactionAccount1And2)
                                                    End If

                                                    Dim bLineDone As Boolean = False

                                                    ' A split periodic transaction is edited through the
                                                    ' MATURITY plugin form with the new amount, and
                                                    ' bLineDone then skips the linked one. One with a
                                                    ' category is updated by a direct SQL statement.
                                                    If tcpMat.iIdCategory = Nothing Then
                                                        Dim oPluginContainer As PluginUIInterface.IPlugin = Get_Plugin(MATURITY, True)
                                                        oPluginContainer.OpenForm1(FormType.MODIF, Me.Handle, New Object() {tcpMat, True, False, False, decTCAmount, False})
                                                        Application.DoEvents()
                                                        bLineDone = True
                                                    Else
                                                        stSQLTC = "UPDATE " & TABLE_NAME_SQL_TRANSACTION_PLANNED & " SET " & FIELD_AMOUNT & "=" & decTCAmount.ToString(System.Globalization.CultureInfo.InvariantCulture) & " WHERE " & FIELD_NAME_IDTP & "=" & tcpMat.iIdTransaction & ";"
                                                        ExecuteSQLNonQuery(stSQLTC, oConnection, True, True, True)
                                                    End If

                                                    If bLineDone = False _
                                                        AndAlso tcpLinked.iIdTransaction > 0 Then
                                                        If tcpLinked.iIdCategory = Nothing Then
                                                            Dim oPluginContainer As PluginUIInterface.IPlugin = Get_Plugin(MATURITY, True)
                                                            oPluginContainer.OpenForm1(FormType.MODIF, Me.Handle, New Object() {tcpLinked, True, False, True, decTCAmountAccount2, False})
                                                            Application.DoEvents()
                                                        Else
                                                            stSQLTC = "UPDATE " & TABLE_NAME_SQL_TRANSACTION_PLANNED & " SET " & FIELD_AMOUNT & "=" & decTCAmountAccount2.ToString(System.Globalization.CultureInfo.InvariantCulture) & " WHERE " & FIELD_NAME_IDTP & "=" & tcpLinked.iIdTransaction & ";"
                                                            ExecuteSQLNonQuery(stSQLTC, oConnection, True, True, True)
                                                        End If
                                                    End If

                                                    ' UpdateTransactionMaturity runs after the amounts
                                                    ' have been propagated, receiving the periodic id,
                                                    ' the real date and the new amount.
                                                    UpdateTransactionMaturity(Me.Handle, oTC.iIdLinkTCP, cal_transaction_to.Value.Date, decTCAmount)

                                                End If
                                            End If
                                        End If

                                        'Update a last time the date in order to have a date without time
                                        oTC.dDateValue = dtp_date_budget.Value.Date

                                        ' The value date is stored without time only after every
                                        ' comparison above that used the old oTC.dDateValue. The
                                        ' form then closes, unlike in the add path.
                                        Me.Close()
                                    Else
                                        'Error SQL: display a message
                                        oMsg.ShowDialog(oRM.GetString("MSGBOXERROR12") & Environment.NewLine & Environment.NewLine & stError, "MSGBOXERRORTITLE12", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                    End If
                            End Select
                        End If
                    End If
                End If
            End If

' Every validation exit lands here, and so does the end of every normal path.
EndProcess:
            ' Calls SQL_SUB_TCCLOSE through the same plugin file, as the counterpart of the
            ' SQL_SUB_TCOPEN call made on entry.
            Run_SubStaticFromPlugin(System.IO.Path.Combine(My.Application.Info.DirectoryPath, FILENAME_PG_SQL), SQL_GLOBAL_METHOD, SQL_SUB_TCCLOSE, New Object() {True})

        Catch ex As Exception
            ' bGlobalInProgress is set back to False in case the exception occurred while it was
            ' raised around the third-party combo reset.
            AccountBookVariable.bGlobalInProgress = False
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "MSGBOXERRORTITLE", MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub
End Class
