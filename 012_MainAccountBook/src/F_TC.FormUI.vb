' Keeps the transaction form's fields in step with the chosen direction (debit or credit), account
' and transaction kind. Handlers for the amount radios and for the account, kind and checkbook
' combos call Form_UI, Form_UIThirdParty and Form_UICurrency. Those methods reload the combos and
' colours, the cheque field and the link and third-party checkboxes. Several pieces of state are
' shared: oAccountSelected, oAccountAssociated, oTransaction, eFormType, and bGlobalInProgress,
' which is raised around changes the code makes itself so the handlers ignore them. Order matters,
' because account data must be reloaded before the cheque and checkbook parts read its mask and
' ids.
Imports GesFineBdd
Imports GesFineBdd.BddMod

Partial Public Class F_TC
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' oAccountSelected is reloaded from cbo_Account in Form_UIThirdParty. Its cheque mask and ids drive the
    ''' cheque field and the combos.
    ''' </summary>
    Private oAccountSelected As AccountHolder
    ''' <summary>
    ''' oAccountAssociated comes from the associated-accounts tree or from the linked transaction, and is Nothing
    ''' when neither applies.
    ''' </summary>
    Private oAccountAssociated As AccountHolder


    ''' <summary>
    ''' Closes the form. As in every method here that has a Try, an exception is shown in oMsg with
    ''' its message and stack trace instead of being raised further.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            Me.Close()
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, String.Empty, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the direction-dependent parts of the form: colours, the kind combo, the category
    ''' tree and, when an account is selected, the link checkbox and third-party list. Callers pass
    ''' radio_Amount_Credit.Checked for both flags, so True means credit. A transaction being edited
    ''' whose Kind is still None is left as it is.
    ''' </summary>
    Private Sub Form_UI(ByVal bReloadOrigian As Boolean, ByVal bReloadOrigianAssociated As Boolean, ByVal eTCType As TCType)
        Try
            If oTransaction.Kind <> TCType.None OrElse eFormType <> FormType.Modification Then
                Form_UIAmountColor(bReloadOrigian, bReloadOrigianAssociated)

                ' Both radio handlers pass TCType.None as eTCType, so the kind combo is reloaded
                ' for the new direction without a preset kind.
                Get_TransactionKindCombo(cbo_TCType, String.Empty, bReloadOrigian, eTCType, bGlobalInProgress)

                ' The same associated flag is stored on the panel's Tag and used to reload the
                ' category tree for the current direction.
                pnl_Category.Tag = bReloadOrigianAssociated
                TVCategoryLoad(CType(tvw_Category, TreeView), bReloadOrigianAssociated)

                ' The account-dependent parts read oAccountSelected, so they need a selected account.
                If cbo_Account.SelectedIndex >= 0 Then
                    Form_UIAccountAssociated(bReloadOrigian)
                    'Charge Third party-combo
                    Get_ThirdPartyCombo(Me.cbo_ThirdParty, String.Empty, oAccountSelected.iIdAccount, bReloadOrigian, False, 0, bGlobalInProgress)
                    qq()
                    qr()
                End If

                ' On creation, a change of direction clears the kind, checkbook, cheque and third
                ' party chosen under the previous direction. The cheque and checkbook fields are
                ' enabled again so they are ready once a new kind is picked.
                If eFormType = FormType.Creation Then
                    cbo_TCType.SelectedIndex = -1
                    cbo_CheckBook.SelectedIndex = -1
                    txt_Cheque.Text = String.Empty
                    cbo_ThirdParty.SelectedIndex = -1
                    qx()
                    lbl_Cheque.Enabled = True
                    txt_Cheque.Enabled = True
                    lbl_CheckBook.Enabled = True
                    cbo_CheckBook.Enabled = True
                End If
            End If

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, String.Empty, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' bReload False paints the debit colour on the debit radio, amount, currency and link
    ''' checkbox, and the dark neutral colour on the credit radio. True reverses this with the
    ''' credit colour. bReloadCurrency sets the associated-category amount label on its own, though
    ''' Form_UI passes the same value for both, so they match.
    ''' </summary>
    Private Sub Form_UIAmountColor(ByVal bReload As Boolean, ByVal bReloadCurrency As Boolean)
        Try
            If bReload = False Then
                Me.radio_Amount_Debit.ForeColor = GesFineColor.ColorTextDebit
                Me.radio_Amount_Credit.ForeColor = GesFineColor.ColorTextValueDark


                Me.txt_Amount.ForeColor = GesFineColor.ColorTextDebit
                Me.txt_Currency.ForeColor = GesFineColor.ColorTextDebit
                Me.chk_LinkAssociate.ForeColor = GesFineColor.ColorTextDebit
            Else
                Me.radio_Amount_Debit.ForeColor = GesFineColor.ColorTextValueDark
                Me.radio_Amount_Credit.ForeColor = GesFineColor.ColorTextCredit


                Me.txt_Amount.ForeColor = GesFineColor.ColorTextCredit
                Me.txt_Currency.ForeColor = GesFineColor.ColorTextCredit
                Me.chk_LinkAssociate.ForeColor = GesFineColor.ColorTextCredit
            End If

            If bReloadCurrency = False Then
                Me.lbl_AmountCurrencyAssociatedCategory.ForeColor = GesFineColor.ColorTextDebit
            Else
                Me.lbl_AmountCurrencyAssociatedCategory.ForeColor = GesFineColor.ColorTextCredit
            End If

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, String.Empty, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' CheckedChanged fires on the radio losing its check as well as on the one gaining it. The
    ''' Checked test means only the newly checked radio does the rebuild. Arguments come from
    ''' radio_Amount_Credit, so both handlers compute direction the same way.
    ''' </summary>
    Private Sub radio_Amount_Debit_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If Me.radio_Amount_Debit.Checked = True AndAlso Not bGlobalInProgress Then
            ' Form_UI runs before Form_UICurrency, so the kind combo is reloaded for the new
            ' direction before Form_UICurrency reads its SelectedValue.
            Form_UI(radio_Amount_Credit.Checked, radio_Amount_Credit.Checked, TCType.None)
            Form_UICurrency(radio_Amount_Credit.Checked, False, False, False, 0, 0)

            ' Once the category tree has been reloaded, it is expanded one level.
            Treeview_Expand1Level(CType(Me.tvw_Category, TreeView), 1)
        End If
    End Sub

    ''' <summary>
    ''' Mirrors the debit handler: the same calls with the same credit-radio arguments, so either
    ''' radio ends in an identical rebuild.
    ''' </summary>
    Private Sub radio_Amount_Credit_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If Me.radio_Amount_Credit.Checked = True AndAlso Not bGlobalInProgress Then
            Form_UI(radio_Amount_Credit.Checked, radio_Amount_Credit.Checked, TCType.None)
            Form_UICurrency(radio_Amount_Credit.Checked, False, False, False, 0, 0)

            Treeview_Expand1Level(CType(Me.tvw_Category, TreeView), 1)
        End If
    End Sub

    ''' <summary>
    ''' With an account selected, this reloads oAccountSelected from the combo's SelectedValue,
    ''' shows the account currency, recomputes the associated account and reloads the third-party
    ''' list. With no account, it clears the cheque mask, hides the link option and takes
    ''' oAccountAssociated from the linked transaction, if any. qq and qr run in both cases.
    ''' </summary>
    Private Sub Form_UIThirdParty(ByVal bReload As Boolean, ByVal iSelectedIndex As Integer)
        Try
            If cbo_Account.SelectedIndex >= 0 Then
                ' Every later step reads oAccountSelected, so it is refreshed here before
                ' Form_UIAccountAssociated and the third-party call use its ids.
                oAccountSelected = Get_AccountData(CType(cbo_Account.SelectedValue, Integer))
                Me.txt_Currency.Text = oAccountSelected.stCurrency

                Form_UIAccountAssociated(bReload)

                ' When editing a transaction whose Kind is still None, the reload flag passed to
                ' the third-party loader is forced to True whatever bReload says.
                If oTransaction.Kind <> TCType.None OrElse eFormType <> FormType.Modification Then
                    'Charge Third party-combo
                    Get_ThirdPartyCombo(Me.cbo_ThirdParty, String.Empty, oAccountSelected.iIdAccount, bReload, False, iSelectedIndex, bGlobalInProgress)
                Else
                    'Charge Third party-combo
                    Get_ThirdPartyCombo(Me.cbo_ThirdParty, String.Empty, oAccountSelected.iIdAccount, True, False, iSelectedIndex, bGlobalInProgress)
                End If

                ' Relies on oAccountAssociated having been set by Form_UIAccountAssociated above. The flag makes
                ' handlers that test bGlobalInProgress ignore this text change.
                If oTransaction.IdKind = TCLinkType.TP_TO_TP Then
                    bGlobalInProgress = True
                    Me.cbo_ThirdParty.Text = oAccountAssociated.stNameDecrypted
                    bGlobalInProgress = False
                End If

            Else
                ' With no account, there is no cheque mask to apply, so txt_Cheque goes back to
                ' free text.
                txt_Cheque.Mask = String.Empty

                ' The link checkbox is unchecked under the flag, so handlers that test
                ' bGlobalInProgress ignore the change. It is then hidden.
                bGlobalInProgress = True
                chk_LinkAssociate.Checked = False
                bGlobalInProgress = False
                chk_LinkAssociate.Visible = False

                ' Repeats the else branch of Form_UIAccountAssociated, which cannot be called here
                ' because its first test reads oAccountSelected.
                If eFormType = FormType.Modification AndAlso oTransaction.iIdLinkTransaction > 0 Then
                    oAccountAssociated = Get_AccountFromIdTransaction(oTransaction.iIdLinkTransaction, TCorTCPorTSO.TC, False)
                Else
                    oAccountAssociated = Nothing
                End If
            End If

            qq()
            qr()
        Catch ex As Exception
            ' Clears the flag in case the exception came between setting it to True and back to
            ' False. Otherwise later handlers would keep ignoring user input.
            bGlobalInProgress = False
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, String.Empty, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Decides which of two checkboxes to show: the link checkbox or chk_ThirdParty. Showing the
    ''' link checkbox hides and unchecks chk_ThirdParty, and hiding it shows chk_ThirdParty again.
    ''' oAccountSelected must already be loaded, since the first test reads it.
    ''' </summary>
    Private Sub Form_UIAccountAssociated(ByVal bReload As Boolean)
        Try
            ' The link option appears only when creating, on a LIVRET account with an associated
            ' current account id above 0. oAccountAssociated is then read from the associated-accounts plugin
            ' tree.
            If eFormType <> FormType.Modification AndAlso oAccountSelected.Kind = AType.LIVRET AndAlso oAccountSelected.iIdCurrentAssociated > 0 Then
                Dim tvw_relatedAccounts As TreeView = CType(Get_Plugin("TV_ACCOUNT_ASSOCIATED", True).ReturnControlOfItems(), TreeView)
                oAccountAssociated = Get_AccountAssociate(tvw_relatedAccounts, oAccountSelected)

                ' Credit uses the K_TC_MANAGEMENT_LINK text and debit uses K_TC_MANAGEMENT_MODIFY.
                ' Both show oAccountAssociated's name.
                If bReload Then
                    Me.chk_LinkAssociate.Text = String.Format(oRM.GetString("K_TC_MANAGEMENT_LINK"), oAccountAssociated.stNameDecrypted)
                Else
                    Me.chk_LinkAssociate.Text = String.Format(oRM.GetString("K_TC_MANAGEMENT_MODIFY"), oAccountAssociated.stNameDecrypted)
                End If

                ' Sets the link checkbox's default from the current kind before the checkbox is
                ' made visible, so it appears already set correctly.
                Form_UICheckAccountSideCategory()
                Me.chk_LinkAssociate.Visible = True
                Me.chk_ThirdParty.Visible = False
                Me.chk_ThirdParty.Checked = False
            Else
                ' Unchecked under the flag so that handlers testing bGlobalInProgress do not react
                ' to this programmatic change.
                bGlobalInProgress = True
                Me.chk_LinkAssociate.Checked = False
                bGlobalInProgress = False
                Me.chk_LinkAssociate.Visible = False
                Me.chk_ThirdParty.Visible = True

                ' When editing a linked transaction, oAccountAssociated is the account of that linked transaction.
                ' Otherwise it is Nothing.
                If eFormType = FormType.Modification AndAlso oTransaction.iIdLinkTransaction > 0 Then
                    oAccountAssociated = Get_AccountFromIdTransaction(oTransaction.iIdLinkTransaction, TCorTCPorTSO.TC, False)
                Else
                    oAccountAssociated = Nothing
                End If
            End If

        Catch ex As Exception
            bGlobalInProgress = False
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, String.Empty, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Presets the link checkbox from the selected kind, under the same creation-on-LIVRET test as
    ''' Form_UIAccountAssociated. For example, CHQ or Direct_credit checks it, and Transfer unchecks
    ''' it. A kind not in either list falls to Case Else and is unchecked too.
    ''' </summary>
    Private Sub Form_UICheckAccountSideCategory()
        Try
            If eFormType <> FormType.Modification AndAlso oAccountSelected.Kind = AType.LIVRET AndAlso oAccountSelected.iIdCurrentAssociated > 0 Then
                ' The flag is held for the whole Select, so setting Checked does not set off other
                ' flag-testing handlers. The catch also resets it if the Select throws.
                bGlobalInProgress = True

                Select Case CType(cbo_TCType.SelectedValue, Integer)
                    Case TCType.Credit_Card, TCType.CHQ, TCType.Direct_debit, TCType.TIP, TCType.TRP, TCType.TIC, TCType.Direct_credit
                        Me.chk_LinkAssociate.Checked = True
                    Case TCType.Transfer, TCType.Withdrawal, TCType.VIR_CHQ
                        Me.chk_LinkAssociate.Checked = False
                    Case Else
                        Me.chk_LinkAssociate.Checked = False
                End Select

                bGlobalInProgress = False
            End If

        Catch ex As Exception
            bGlobalInProgress = False
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, String.Empty, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub


    ''' <summary>
    ''' A plain click on a radio refreshes only the cheque and checkbook fields, not the whole
    ''' Form_UI rebuild, and then moves focus to the third-party combo. It uses the same
    ''' edit-with-Kind-None gate as the other rebuild methods.
    ''' </summary>
    Private Sub radio_Amount_Click(ByVal sender As Object, ByVal e As System.EventArgs)


        Try
            If Not bGlobalInProgress Then
                If oTransaction.Kind <> TCType.None OrElse eFormType <> FormType.Modification Then

                    Form_UICurrency(radio_Amount_Credit.Checked, False, False, False, 0, 0)

                    Me.cbo_ThirdParty.Select()
                End If
            End If

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, String.Empty, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    Private Sub cbo_Account_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If Not bGlobalInProgress Then
            ' This runs first because it reloads oAccountSelected from the new account, and Form_UICurrency
            ' below reads oAccountSelected's cheque mask and ids.
            Form_UIThirdParty(radio_Amount_Credit.Checked, 0)

            ' Creation and Post_Modification set both flags. In the debit CHQ case this clears the
            ' old cheque number and proposes a new one from GetNumeroCheque. Modification leaves
            ' both False, so the existing number is kept and reformatted to the new account's
            ' mask. Any other form type keeps the False defaults.
            Dim bExchangeRateAfterChangingCurrency As Boolean
            Dim bReloadCurrency As Boolean
            Select Case eFormType
                Case FormType.Creation, FormType.Post_Modification
                    bExchangeRateAfterChangingCurrency = True
                    bReloadCurrency = True
                Case FormType.Modification
                    bExchangeRateAfterChangingCurrency = False
                    bReloadCurrency = False
            End Select

            ' bReloadCantModifieCurrencies is False here, so for the free-text kinds the existing
            ' cheque text is trimmed and kept, not cleared.
            Form_UICurrency(radio_Amount_Credit.Checked, bExchangeRateAfterChangingCurrency, bReloadCurrency, False, 0, 0)
        End If
    End Sub

    ''' <summary>
    ''' Key events are passed to CB_KeyEnterToTab. The checkbook, third-party and cheque handlers
    ''' below do the same.
    ''' </summary>
    Private Sub cbo_TCType_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        CB_KeyEnterToTab(e)
    End Sub

    Private Sub cbo_CheckBook_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        CB_KeyEnterToTab(e)
    End Sub

    ''' <summary>
    ''' Chooses the cheque and checkbook layout from the direction (bReload True means credit) and
    ''' the kind in cbo_TCType. bReloadCurrency clears the cheque number in the debit CHQ case.
    ''' bExchangeRateAfterChangingCurrency lets GetNumeroCheque propose a number.
    ''' bReloadCantModifieCurrencies clears free-text cheque entries. The two indexes go to the
    ''' combo loaders. Each case ends by moving focus to the next field to fill.
    ''' </summary>
    Private Sub Form_UICurrency(ByVal bReload As Boolean, ByVal bExchangeRateAfterChangingCurrency As Boolean, ByVal bReloadCurrency As Boolean, ByVal bReloadCantModifieCurrencies As Boolean, ByVal iSelectIndexCB_CheckBook As Integer, ByVal iSelectIndexCB_Cheque As Integer)
        Try
            ' Skipped only when editing a transaction whose Kind is still None. Otherwise the
            ' fields are rebuilt, and oTransaction.Kind is then taken from cbo_TCType. Form_UI,
            ' Form_UIThirdParty and radio_Amount_Click use the same test.
            If oTransaction.Kind <> TCType.None OrElse eFormType <> FormType.Modification Then
                ' Debit side. Credit_Card and Transfer use the checkbook combo, labelled with the
                ' debited date and filled by Form_UICBCombo. CHQ uses Form_UICheckBookCombo and
                ' the account's cheque mask. Direct_debit, Withdrawal and TIP keep only a
                ' free-text cheque field. Every other kind disables both fields.
                If bReload = False Then
                    Select Case CType(cbo_TCType.SelectedValue, Integer)
                        Case TCType.Credit_Card, TCType.Transfer
                            Me.lbl_Cheque.Enabled = True
                            Me.txt_Cheque.Enabled = True
                            Me.txt_Cheque.Mask = String.Empty
                            If bReloadCantModifieCurrencies = True Then
                                Me.txt_Cheque.Text = String.Empty
                            Else
                                Me.txt_Cheque.Text = Me.txt_Cheque.Text.Trim()
                            End If
                            Me.lbl_CheckBook.Text = oRM.GetString("K_TC_DEBITED_DATE")
                            Me.lbl_CheckBook.Enabled = True
                            Me.cbo_CheckBook.Enabled = True
                            Form_UICBCombo(bReload, iSelectIndexCB_CheckBook)
                            ' A single entry is selected automatically and focus skips to the
                            ' value date. With 0 or 2 or more entries, focus goes to the combo so
                            ' the user chooses.
                            If cbo_CheckBook.Items.Count = 1 Then
                                Me.cbo_CheckBook.SelectedItem = cbo_CheckBook.Items(0)
                                Me.txt_DateValue.Select()
                            Else
                                Me.cbo_CheckBook.Select()
                            End If
                        Case TCType.CHQ
                            Me.lbl_CheckBook.Text = oRM.GetString("K_TC_DEPOSIT_DATE")
                            Me.lbl_CheckBook.Enabled = True
                            Me.cbo_CheckBook.Enabled = True
                            Me.lbl_Cheque.Enabled = True
                            Me.txt_Cheque.Enabled = True
                            Form_UICheckBookCombo(bReload, iSelectIndexCB_Cheque)
                            If bReloadCurrency = True Then
                                Me.txt_Cheque.Text = String.Empty
                            Else
                                ' The text is converted to the account's mask before Mask is
                                ' assigned, so the masked box receives text already in the new
                                ' layout.
                                Me.txt_Cheque.Text = FormatCheque_MaskToMask(Me.txt_Cheque.Text, oAccountSelected.stChequeMask)
                            End If
                            Me.txt_Cheque.Mask = oAccountSelected.stChequeMask
                            If bExchangeRateAfterChangingCurrency = True Then
                                ' With several checkbooks and none chosen yet, no number is
                                ' proposed. With one checkbook, or a chosen one, txt_Cheque takes
                                ' GetNumeroCheque().
                                If Me.cbo_CheckBook.Items.Count > 1 AndAlso CType(cbo_CheckBook.SelectedValue, Integer) <= 0 Then
                                Else
                                    Me.txt_Cheque.Text = GetNumeroCheque()
                                End If
                            End If
                            ' Focus goes to the checkbook combo only when it has several entries
                            ' and its selected value is 0. For example, with 3 checkbooks and none
                            ' chosen, focus goes there. Otherwise it goes to an empty cheque
                            ' field, or to the value date.
                            If Me.cbo_CheckBook.Items.Count > 1 AndAlso CType(cbo_CheckBook.SelectedValue, Integer) = 0 Then
                                Me.cbo_CheckBook.Select()
                            Else
                                If Me.txt_Cheque.Text = String.Empty Then
                                    Me.txt_Cheque.Select()
                                Else
                                    Me.txt_DateValue.Select()
                                End If
                            End If
                        ' These kinds use no checkbook, so the combo is disabled and deselected.
                        ' The cheque field stays enabled as plain unmasked text.
                        Case TCType.Direct_debit, TCType.Withdrawal, TCType.TIP
                            Me.lbl_CheckBook.Text = oRM.GetString("K_TC_DEBITED_DATE")
                            Me.lbl_CheckBook.Enabled = False
                            Me.cbo_CheckBook.Enabled = False
                            Me.cbo_CheckBook.SelectedIndex = -1
                            Me.lbl_Cheque.Enabled = True
                            Me.txt_Cheque.Enabled = True
                            Me.txt_Cheque.Mask = String.Empty
                            If bReloadCantModifieCurrencies = True Then
                                Me.txt_Cheque.Text = String.Empty
                            Else
                                Me.txt_Cheque.Text = Me.txt_Cheque.Text.Trim()
                            End If
                            Me.txt_Cheque.Select()
                        ' Any other kind, including no selection, disables both fields and empties
                        ' the cheque text and mask.
                        Case Else
                            Me.lbl_CheckBook.Text = oRM.GetString("K_TC_DEBITED_DATE")
                            Me.lbl_CheckBook.Enabled = False
                            Me.cbo_CheckBook.Enabled = False
                            Me.cbo_CheckBook.SelectedIndex = -1
                            Me.lbl_Cheque.Enabled = False
                            Me.txt_Cheque.Enabled = False
                            Me.txt_Cheque.Text = String.Empty
                            Me.txt_Cheque.Mask = String.Empty
                    End Select
                Else
                    ' Credit side. TIP, TIC and VIR_CHQ take free-text cheque input. TRP applies
                    ' the account's cheque mask and uses the deposit-date label, with the
                    ' checkbook combo disabled. Direct_credit fills the checkbook combo from
                    ' Form_UICBCombo and focuses it.
                    Select Case CType(cbo_TCType.SelectedValue, Integer)
                        Case TCType.TIP, TCType.TIC, TCType.VIR_CHQ
                            Me.lbl_CheckBook.Text = oRM.GetString("K_TC_DEBITED_DATE")
                            Me.lbl_CheckBook.Enabled = False
                            Me.cbo_CheckBook.Enabled = False
                            Me.cbo_CheckBook.SelectedIndex = -1
                            Me.lbl_Cheque.Enabled = True
                            Me.txt_Cheque.Enabled = True
                            Me.txt_Cheque.Mask = String.Empty
                            If bReloadCantModifieCurrencies = True Then
                                Me.txt_Cheque.Text = String.Empty
                            Else
                                Me.txt_Cheque.Text = Me.txt_Cheque.Text.Trim()
                            End If
                            Me.txt_Cheque.Select()
                        Case TCType.TRP
                            Me.lbl_CheckBook.Text = oRM.GetString("K_TC_DEPOSIT_DATE")
                            Me.lbl_CheckBook.Enabled = False
                            Me.cbo_CheckBook.Enabled = False
                            Me.cbo_CheckBook.SelectedIndex = -1
                            Me.lbl_Cheque.Enabled = True
                            Me.txt_Cheque.Enabled = True
                            If bReloadCantModifieCurrencies = True Then
                                Me.txt_Cheque.Text = String.Empty
                            Else
                                ' As in the debit CHQ case, the text is reformatted to the mask
                                ' before the mask itself is applied.
                                Me.txt_Cheque.Text = FormatCheque_MaskToMask(Me.txt_Cheque.Text, oAccountSelected.stChequeMask)
                            End If
                            Me.txt_Cheque.Mask = oAccountSelected.stChequeMask
                            Me.txt_Cheque.Select()
                        Case TCType.Direct_credit
                            Me.lbl_CheckBook.Text = oRM.GetString("K_TC_DEBITED_DATE")
                            Me.lbl_CheckBook.Enabled = True
                            Me.cbo_CheckBook.Enabled = True
                            Form_UICBCombo(bReload, iSelectIndexCB_CheckBook)
                            Me.lbl_Cheque.Enabled = True
                            Me.txt_Cheque.Enabled = True
                            Me.txt_Cheque.Mask = String.Empty

                            If bReloadCantModifieCurrencies = True Then
                                Me.txt_Cheque.Text = String.Empty
                            Else
                                Me.txt_Cheque.Text = Me.txt_Cheque.Text.Trim()
                            End If

                            Me.cbo_CheckBook.Select()
                        Case Else
                            Me.lbl_CheckBook.Text = oRM.GetString("K_TC_DEBITED_DATE")
                            Me.lbl_CheckBook.Enabled = False
                            Me.cbo_CheckBook.Enabled = False
                            Me.cbo_CheckBook.SelectedIndex = -1
                            Me.lbl_Cheque.Enabled = False
                            Me.txt_Cheque.Enabled = False
                            Me.txt_Cheque.Text = String.Empty
                            Me.txt_Cheque.Mask = String.Empty
                    End Select
                End If

                ' This stays last so the cases above work from the kind chosen in the combo, not
                ' the previous oTransaction.Kind.
                oTransaction.Kind = CType(CInt(cbo_TCType.SelectedValue), TCType)
            End If

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, String.Empty, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Creation and Post_Modification set all three flags to True, which clears cheque entries and
    ''' proposes new numbers. Modification sets them to False, which keeps what was saved.
    ''' </summary>
    Private Sub cbo_TCType_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim bExchangeRateAfterChangingCurrency As Boolean
        Dim bReloadCurrency As Boolean
        Dim bReloadCantModifieCurrencies As Boolean
        Try
            If Not bGlobalInProgress Then
                Select Case eFormType
                    Case FormType.Creation, FormType.Post_Modification
                        bExchangeRateAfterChangingCurrency = True
                        bReloadCurrency = True
                        bReloadCantModifieCurrencies = True
                    Case FormType.Modification
                        bExchangeRateAfterChangingCurrency = False
                        bReloadCurrency = False
                        bReloadCantModifieCurrencies = False
                End Select

                ' The link checkbox is updated first because Form_UICBCombo and
                ' Form_UICheckBookCombo read chk_LinkAssociate.Checked to choose whose entries to
                ' list. Running Form_UICurrency first would load the combo for the old link state.
                Form_UICheckAccountSideCategory()
                Form_UICurrency(radio_Amount_Credit.Checked, bExchangeRateAfterChangingCurrency, bReloadCurrency, bReloadCantModifieCurrencies, 0, 0)
            End If

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, String.Empty, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try

    End Sub

    Private Sub cbo_ThirdParty_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        CB_KeyEnterToTab(e)
    End Sub

    ''' <summary>
    ''' Loads the checkbook combo for the Credit_Card, Transfer and Direct_credit cases. bReload and
    ''' the selection index are passed on. The eighth argument is False on creation and True on
    ''' modification or post-modification, and any other form type loads nothing. For example, a
    ''' linked LIVRET whose iIdCurrentAssociated is 12 lists account 12's entries.
    ''' </summary>
    Private Sub Form_UICBCombo(ByVal bReload As Boolean, ByVal iSelectIndex As Integer)
        Try
            Dim iIdAccountLOC As Integer
            ' A linked LIVRET transaction lists the associated current account's entries.
            ' Otherwise the entries of oAccountSelected are listed.
            If Me.chk_LinkAssociate.Checked = True AndAlso oAccountSelected.Kind = AType.LIVRET AndAlso oAccountSelected.iIdCurrentAssociated > 0 Then
                iIdAccountLOC = oAccountSelected.iIdCurrentAssociated
            Else
                iIdAccountLOC = oAccountSelected.iIdAccount
            End If

            Select Case eFormType
                Case FormType.Creation
                    Get_CBCombo(Me.cbo_CheckBook, String.Empty, iIdAccountLOC, iSelectIndex, bReload, 0, 0, False, bGlobalInProgress)
                Case FormType.Modification, FormType.Post_Modification
                    Get_CBCombo(Me.cbo_CheckBook, String.Empty, iIdAccountLOC, iSelectIndex, bReload, 0, 0, True, bGlobalInProgress)
            End Select

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, String.Empty, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' For CHQ, choosing a checkbook refreshes the proposed cheque number from GetNumeroCheque.
    ''' Outside Modification, the field is emptied before that call. Focus then goes to the cheque
    ''' field if it is still empty, or to the value date. Other kinds go straight to the value date.
    ''' </summary>
    Private Sub cbo_CheckBook_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try


            If Not bGlobalInProgress Then

                If CType(cbo_TCType.SelectedValue, Integer) = TCType.CHQ Then

                    If eFormType <> FormType.Modification Then
                        Me.txt_Cheque.Text = String.Empty
                    End If
                    Me.txt_Cheque.Text = Me.GetNumeroCheque()

                    If Me.txt_Cheque.Text = String.Empty Then
                        Me.txt_Cheque.Select()
                    Else
                        Me.txt_DateValue.Select()

                    End If
                Else
                    Me.txt_DateValue.Select()
                End If
            End If

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, String.Empty, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    Private Sub txt_Cheque_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        CB_KeyEnterToTab(e)
    End Sub

    ''' <summary>
    ''' Loads the checkbook combo for the debit CHQ case, with the same choice of account as
    ''' Form_UICBCombo: the associated current account for a linked LIVRET, otherwise the selected
    ''' account. The fifth and eighth arguments both follow the form type: False on creation, True
    ''' on modification or post-modification.
    ''' </summary>
    Private Sub Form_UICheckBookCombo(ByVal bReload As Boolean, ByVal iSelectIndex As Integer)
        Try
            Dim iIdAccountLOC As Integer
            If Me.chk_LinkAssociate.Checked = True AndAlso oAccountSelected.Kind = AType.LIVRET AndAlso oAccountSelected.iIdCurrentAssociated > 0 Then
                iIdAccountLOC = oAccountSelected.iIdCurrentAssociated
            Else
                iIdAccountLOC = oAccountSelected.iIdAccount
            End If

            Select Case eFormType
                Case FormType.Creation
                    Get_CheckBookCombo(Me.cbo_CheckBook, String.Empty, iIdAccountLOC, iSelectIndex, False, 0, 0, False, bGlobalInProgress)
                Case FormType.Modification, FormType.Post_Modification
                    Get_CheckBookCombo(Me.cbo_CheckBook, String.Empty, iIdAccountLOC, iSelectIndex, True, 0, 0, True, bGlobalInProgress)
            End Select

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, String.Empty, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

End Class
