' Event handlers and helpers of the periodic-transaction form keep the controls, the loaded
' account and `_periodicTransaction` in step as the user edits. A debit/credit switch runs
' `RefreshForm`, then `UpdateThirdPartyState`. An account change runs `LoadAccountSelection`,
' which loads `_accountHolder` and then `LoadAssociatedAccount`. The date pickers and `NUD_Number`
' recompute each other in both directions. Code that changes a control from here raises the shared
' flag `BillBookVariable.bGlobalInProgress` around the change, so handlers that test it return
' without acting and do not re-enter. Each handler with a `Try` block shows the exception message
' and stack trace through `BddMod.oMsg`, and handlers that raise the flag lower it again in their
' `Catch`.
Imports GesFineBdd
Imports GesFineBdd.BddMod
Imports GesFineMsg
Partial Public Class F_TCP
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' An exception raised while the form closes is shown in the error dialog and is not passed to
    ''' the caller.
    ''' </summary>
    Private Sub HandleCloseClick(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            Me.Close()
        Catch ex As Exception
            BddMod.oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, StringTable.Lookup(-1841029243), MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the kind list and category tree for the chosen direction. Lists that need the
    ''' account are reloaded only when CB_Account has a selection, since they read _accountHolder.
    ''' </summary>
    Private Sub RefreshForm(ByVal isCredit As Boolean, ByVal isCategoryCredit As Boolean, ByVal kind As TCType)
        Try
            ' Colours go first, so the amount controls match the new direction even if a later
            ' reload throws.
            ApplyAmountColors(isCredit, isCategoryCredit)
            BddMod.Get_TransactionKindCombo(CB_KindTC, StringTable.Lookup(-1841027134), isCredit, kind, BillBookVariable.bGlobalInProgress)
            ' The tag holds the category direction as a `Boolean`, which can differ from the
            ' transaction direction passed in `isCredit`.
            CategoryHost.Tag = isCategoryCredit
            BddMod.TVCategoryLoad(TV_Category, isCategoryCredit)
            ' Everything in this block reads `_accountHolder`, which exists only once an account
            ' has been chosen; with no selection the third-party list is left as it was.
            If CB_Account.SelectedIndex >= 0 Then
                LoadAssociatedAccount(isCredit)
                ' The trailing 0 requests no preselected third party, unlike
                ' `LoadAccountSelection`, which forwards its `thirdPartyId`.
                BddMod.Get_ThirdPartyCombo(CB_ThirdParty, StringTable.Lookup(-1841025747), _accountHolder.iIdAccount, isCredit, False, 0, BillBookVariable.bGlobalInProgress)
                LoadAddressForSelectedThirdParty()
                UpdateAddressMatch()
            End If
            ' In Add mode every selection and category is cleared after the reload, so the user
            ' picks them again for the new direction. Other modes keep the selections the reload
            ' left.
            If eFormType = FormType.Add Then
                CB_KindTC.SelectedIndex = -1
                CB_CB.SelectedIndex = -1
                CB_ThirdParty.SelectedIndex = -1
                ResetCategories()
                ClearAllTables()
            End If
        Catch ex As Exception
            BddMod.oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, StringTable.Lookup(-1841029243), MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' The active side of the transaction gets its direction colour and the inactive radio button
    ''' gets `ColorTextValueDark`. The category label is coloured from `isCategoryCredit` alone, so
    ''' it can show credit while the amount shows debit.
    ''' </summary>
    Private Sub ApplyAmountColors(ByVal isCredit As Boolean, ByVal isCategoryCredit As Boolean)
        Try
            If Not isCredit Then
                RB_Debit.ForeColor = GesFineColor.ColorTextDebit
                RB_Credit.ForeColor = GesFineColor.ColorTextValueDark
                NUD_Amount.ForeColor = GesFineColor.ColorTextDebit
                L_Currency.ForeColor = GesFineColor.ColorTextDebit
                CB_AccountAssociated.ForeColor = GesFineColor.ColorTextDebit
            Else
                RB_Debit.ForeColor = GesFineColor.ColorTextValueDark
                RB_Credit.ForeColor = GesFineColor.ColorTextCredit
                NUD_Amount.ForeColor = GesFineColor.ColorTextCredit
                L_Currency.ForeColor = GesFineColor.ColorTextCredit
                CB_AccountAssociated.ForeColor = GesFineColor.ColorTextCredit
            End If
            If Not isCategoryCredit Then
                L_SelectedCategory.ForeColor = GesFineColor.ColorTextDebit
            Else
                L_SelectedCategory.ForeColor = GesFineColor.ColorTextCredit
            End If
        Catch ex As Exception
            BddMod.oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, StringTable.Lookup(-1841029243), MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    Private Sub OnExpandTreeChecked(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Acts only while RB_Debit is checked, and OnAllTreeChecked acts only while
        ' RB_Credit is checked. Together they run the refresh once per debit/credit
        ' switch. Here RB_Credit.Checked is False, so both transaction and category
        ' direction become debit.
        If RB_Debit.Checked AndAlso Not BillBookVariable.bGlobalInProgress Then
            RefreshForm(RB_Credit.Checked, RB_Credit.Checked, TCType.None)
            UpdateThirdPartyState(RB_Credit.Checked, 0)
            ' The category tree was just reloaded by `RefreshForm`, so it is expanded again
            ' afterwards.
            BddMod.Treeview_Expand1Level(TV_Category, 1)
        End If
    End Sub

    ''' <summary>
    ''' Mirror of `OnExpandTreeChecked` for the credit side. Here `RB_Credit.Checked` is `True`, so
    ''' both directions passed to `RefreshForm` are credit.
    ''' </summary>
    Private Sub OnAllTreeChecked(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If RB_Credit.Checked AndAlso Not BillBookVariable.bGlobalInProgress Then
            RefreshForm(RB_Credit.Checked, RB_Credit.Checked, TCType.None)
            UpdateThirdPartyState(RB_Credit.Checked, 0)
            BddMod.Treeview_Expand1Level(TV_Category, 1)
        End If
    End Sub

    ''' <summary>
    ''' Loads the selected account into `_accountHolder` and rebuilds everything that depends on it.
    ''' `thirdPartyId` is forwarded to `Get_ThirdPartyCombo`; `OnDisplayRefresh` passes 0.
    ''' </summary>
    Private Sub LoadAccountSelection(ByVal isCredit As Boolean, ByVal thirdPartyId As Integer)
        Try
            If CB_Account.SelectedIndex >= 0 Then
                _accountHolder = BddMod.Get_AccountData(CInt(CB_Account.SelectedValue))
                ' The currency label follows the account, so it changes with every account switch.
                L_Currency.Text = _accountHolder.stCurrency
                LoadAssociatedAccount(isCredit)
                BddMod.Get_ThirdPartyCombo(CB_ThirdParty, StringTable.Lookup(-1841025747), _accountHolder.iIdAccount, isCredit, False, thirdPartyId, BillBookVariable.bGlobalInProgress)
                If _periodicTransaction.IdKind = TCLinkType.Transfer Then
                    ' The flag is raised while the third-party text is set, so the CB_ThirdParty
                    ' handlers that check it do nothing. For transfers the field shows the linked
                    ' account's name, which LoadAssociatedAccount must have loaded.
                    BillBookVariable.bGlobalInProgress = True
                    CB_ThirdParty.Text = _associatedAccount.stNameDecrypted
                    BillBookVariable.bGlobalInProgress = False
                End If
            Else
                ' With no account selected this branch repeats the fallback of
                ' `LoadAssociatedAccount`. The box is unchecked under the flag so its change
                ' handlers skip, then it is hidden.
                BillBookVariable.bGlobalInProgress = True
                CB_AccountAssociated.Checked = False
                BillBookVariable.bGlobalInProgress = False
                CB_AccountAssociated.Visible = False
                ' Only an existing transaction with a link id above 0 gets a linked account, read
                ' back from that link. Every other case clears `_associatedAccount`.
                If eFormType = FormType.Modification AndAlso _periodicTransaction.iIdLinkTransaction > 0 Then
                    _associatedAccount = BddMod.Get_AccountFromIdTransaction(_periodicTransaction.iIdLinkTransaction, TCorTCPorTSO.TCP, False)
                Else
                    _associatedAccount = Nothing
                End If
            End If
            ' The address refresh runs after either branch, so it sees the final third-party list.
            LoadAddressForSelectedThirdParty()
            UpdateAddressMatch()
        Catch ex As Exception
            ' The exception may have been thrown while the flag was up. Lowering it here keeps the
            ' other handlers from staying silenced.
            BillBookVariable.bGlobalInProgress = False
            BddMod.oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, StringTable.Lookup(-1841029243), MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Shows `CB_AccountAssociated` only when the form is not in Modification, the account is a
    ''' `CreditCard` and it has an associated account id above 0. Otherwise it hides and unchecks
    ''' the box and sets `_associatedAccount` from the saved link or to `Nothing`.
    ''' </summary>
    Private Sub LoadAssociatedAccount(ByVal isCredit As Boolean)
        Try
            If eFormType <> FormType.Modification AndAlso _accountHolder.Kind = AType.CreditCard AndAlso _accountHolder.iIdCurrentAssociated > 0 Then
                ' The account tree comes from a plugin's control and is cast to `TreeView`.
                ' `Get_AccountAssociate` resolves the associated account from that tree and
                ' `_accountHolder`.
                Dim accountTree As TreeView = CType(BddMod.Get_Plugin(StringTable.Lookup(-1841035193), True).ReturnControlOfItems(), TreeView)
                _associatedAccount = BddMod.Get_AccountAssociate(accountTree, _accountHolder)
                ' The resource string picked by direction is a format string, and the associated
                ' account's name fills its `{0}` placeholder.
                If isCredit Then
                    CB_AccountAssociated.Text = String.Format(BddMod.oRM.GetString(StringTable.Lookup(-1841027107)), _associatedAccount.stNameDecrypted)
                Else
                    CB_AccountAssociated.Text = String.Format(BddMod.oRM.GetString(StringTable.Lookup(-1841027325)), _associatedAccount.stNameDecrypted)
                End If
                ' The check state depends on `CB_KindTC`. `RefreshForm` loads the kind list before
                ' it reaches this method.
                UpdateAssociatedCheckState()
                CB_AccountAssociated.Visible = True
                ' Leaving here skips the hide-and-reset code below, which serves every non-card
                ' case.
                Exit Sub
            End If
            ' The flag is raised only for the uncheck, so no `CheckedChanged` handler runs for it.
            BillBookVariable.bGlobalInProgress = True
            CB_AccountAssociated.Checked = False
            BillBookVariable.bGlobalInProgress = False
            CB_AccountAssociated.Visible = False
            If eFormType = FormType.Modification AndAlso _periodicTransaction.iIdLinkTransaction > 0 Then
                _associatedAccount = BddMod.Get_AccountFromIdTransaction(_periodicTransaction.iIdLinkTransaction, TCorTCPorTSO.TCP, False)
            Else
                _associatedAccount = Nothing
            End If
        Catch ex As Exception
            BillBookVariable.bGlobalInProgress = False
            BddMod.oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, StringTable.Lookup(-1841029243), MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    Private Sub UpdateAssociatedCheckState()
        Try
            ' Applies only to the same card case that shows CB_AccountAssociated.
            If eFormType <> FormType.Modification AndAlso _accountHolder.Kind = AType.CreditCard AndAlso _accountHolder.iIdCurrentAssociated > 0 Then
                ' The flag keeps the programmatic check change below from firing other handlers.
                BillBookVariable.bGlobalInProgress = True
                ' Kind values 1, 3, 4, 10, 11, 12 and 14 check the box and disable
                ' `Btn_MaturityAmount`. Every other value, including 2, 5 and 13, unchecks it and
                ' enables the button. For example, kind 3 gives checked and disabled, and kind 2
                ' gives unchecked and enabled.
                Select Case CInt(CB_KindTC.SelectedValue)
                    Case 1, 3, 4, 10, 11, 12, 14
                        CB_AccountAssociated.Checked = True
                        Btn_MaturityAmount.Enabled = False
                    Case 2, 5, 13
                        CB_AccountAssociated.Checked = False
                        Btn_MaturityAmount.Enabled = True
                    Case Else
                        CB_AccountAssociated.Checked = False
                        Btn_MaturityAmount.Enabled = True
                End Select
                BillBookVariable.bGlobalInProgress = False
            End If
        Catch ex As Exception
            BillBookVariable.bGlobalInProgress = False
            BddMod.oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, StringTable.Lookup(-1841029243), MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Does nothing while the flag is up. Otherwise it rebuilds the `CB_CB` state for the current
    ''' direction and gives focus to `CB_ThirdParty`.
    ''' </summary>
    Private Sub OnPartySelected(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            If Not BillBookVariable.bGlobalInProgress Then
                UpdateThirdPartyState(RB_Credit.Checked, 0)
                CB_ThirdParty.Select()
                ' In the card case the maturity button follows the box: checked disables it and
                ' unchecked enables it.
                If eFormType <> FormType.Modification AndAlso _accountHolder.Kind = AType.CreditCard AndAlso _accountHolder.iIdCurrentAssociated > 0 Then
                    If CB_AccountAssociated.Checked Then
                        Btn_MaturityAmount.Enabled = False
                    Else
                        Btn_MaturityAmount.Enabled = True
                    End If
                End If
            End If
        Catch ex As Exception
            BddMod.oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, StringTable.Lookup(-1841029243), MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    Private Sub OnDisplayRefresh(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If Not BillBookVariable.bGlobalInProgress Then
            ' The account is loaded first because `UpdateThirdPartyState` reaches `PopulateCombo`,
            ' which reads `_accountHolder`.
            LoadAccountSelection(RB_Credit.Checked, 0)
            UpdateThirdPartyState(RB_Credit.Checked, 0)
        End If
    End Sub

    Private Sub OnComboKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        ' The key event is passed unchanged to `BddMod.CB_KeyEnterToTab`; the other key handlers
        ' below delegate in the same way.
        BddMod.CB_KeyEnterToTab(e)
    End Sub

    ''' <summary>
    ''' `selectedId` reaches `PopulateCombo` and is used as the preselected entry of `CB_CB`. Each
    ''' disabled branch also clears the selection, so a hidden choice cannot linger.
    ''' </summary>
    Private Sub UpdateThirdPartyState(ByVal isCredit As Boolean, ByVal selectedId As Integer)
        Try
            If Not isCredit Then
                ' On the debit side only kinds 1 and 2 use the payment-means list. Every other
                ' kind disables CB_CB and clears its selection.
                Select Case CInt(CB_KindTC.SelectedValue)
                    Case 1, 2
                        L_CB.Text = BddMod.oRM.GetString(StringTable.Lookup(-1841027290))
                        L_CB.Enabled = True
                        CB_CB.Enabled = True
                        ' The list is filled before the count check below, so the count reflects
                        ' the current account and direction.
                        PopulateCombo(isCredit, selectedId)
                        ' With exactly one payment means available it is picked automatically, and
                        ' focus skips to CB_Kind.
                        If CB_CB.Items.Count = 1 Then
                            CB_CB.SelectedItem = CB_CB.Items(0)
                            CB_Kind.Select()
                        Else
                            CB_CB.Select()
                        End If
                    ' Kind 3 uses a different label text from the other disabled kinds. It also
                    ' moves focus to `CB_Kind`, which the final branch does not.
                    Case 3
                        L_CB.Text = BddMod.oRM.GetString(StringTable.Lookup(-1841027267))
                        L_CB.Enabled = False
                        CB_CB.Enabled = False
                        CB_CB.SelectedIndex = -1
                        CB_Kind.Select()
                    Case 4, 5, 10
                        L_CB.Text = BddMod.oRM.GetString(StringTable.Lookup(-1841027290))
                        L_CB.Enabled = False
                        CB_CB.Enabled = False
                        CB_CB.SelectedIndex = -1
                        CB_Kind.Select()
                    Case Else
                        L_CB.Text = BddMod.oRM.GetString(StringTable.Lookup(-1841027290))
                        L_CB.Enabled = False
                        CB_CB.Enabled = False
                        CB_CB.SelectedIndex = -1
                End Select
            Else
                ' On the credit side only kind 14 enables `CB_CB`. For example, credit with kind
                ' 11 shows the alternate label, disables and clears the list, and focuses
                ' `CB_Kind`.
                Select Case CInt(CB_KindTC.SelectedValue)
                    Case 10, 12, 13
                        L_CB.Text = BddMod.oRM.GetString(StringTable.Lookup(-1841027290))
                        L_CB.Enabled = False
                        CB_CB.Enabled = False
                        CB_CB.SelectedIndex = -1
                        CB_Kind.Select()
                    Case 11
                        L_CB.Text = BddMod.oRM.GetString(StringTable.Lookup(-1841027267))
                        L_CB.Enabled = False
                        CB_CB.Enabled = False
                        CB_CB.SelectedIndex = -1
                        CB_Kind.Select()
                    Case 14
                        L_CB.Text = BddMod.oRM.GetString(StringTable.Lookup(-1841027290))
                        L_CB.Enabled = True
                        CB_CB.Enabled = True
                        ' Unlike the debit branch, no entry is auto-selected here, even when the
                        ' list has exactly one item.
                        PopulateCombo(isCredit, selectedId)
                        CB_CB.Select()
                    Case Else
                        L_CB.Text = BddMod.oRM.GetString(StringTable.Lookup(-1841027290))
                        L_CB.Enabled = False
                        CB_CB.Enabled = False
                        CB_CB.SelectedIndex = -1
                End Select
            End If
            ' Runs after every branch, so the stored kind always matches CB_KindTC once this
            ' method succeeds.
            _periodicTransaction.KindTC = CType(CB_KindTC.SelectedValue, TCType)
        Catch ex As Exception
            ' If the cast of `SelectedValue` throws, `KindTC` is not updated.
            BddMod.oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, StringTable.Lookup(-1841029243), MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    Private Sub OnTreeRefresh(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            If Not BillBookVariable.bGlobalInProgress Then
                ' The check state is set before the `CB_CB` list is rebuilt, because
                ' `PopulateCombo` reads `CB_AccountAssociated.Checked` to choose the account.
                UpdateAssociatedCheckState()
                UpdateThirdPartyState(RB_Credit.Checked, 0)
            End If
        Catch ex As Exception
            BddMod.oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, StringTable.Lookup(-1841029243), MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    Private Sub OnComboKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        BddMod.CB_KeyEnterToTab(e)
    End Sub

    ''' <summary>
    ''' The list belongs to the associated account only when the box is checked, the account is a
    ''' `CreditCard` and its associated id is above 0. In every other case it belongs to
    ''' `_accountHolder.iIdAccount`.
    ''' </summary>
    Private Sub PopulateCombo(ByVal isCredit As Boolean, ByVal selectedId As Integer)
        Try
            Dim accountId As Integer
            If CB_AccountAssociated.Checked AndAlso _accountHolder.Kind = AType.CreditCard AndAlso _accountHolder.iIdCurrentAssociated > 0 Then
                accountId = _accountHolder.iIdCurrentAssociated
            Else
                accountId = _accountHolder.iIdAccount
            End If
            ' Only Add, Modify and Duplicate load the list. Any other form type leaves CB_CB
            ' as it is.
            Select Case eFormType
                Case FormType.Add
                    ' Add and the Modification/Duplicate branch differ only in the eighth
                    ' argument, `False` here and `True` below.
                    BddMod.Get_CBCombo(CB_CB, StringTable.Lookup(-1841027239), accountId, selectedId, isCredit, 0, 0, False, BillBookVariable.bGlobalInProgress)
                Case FormType.Modification, FormType.Duplicate
                    BddMod.Get_CBCombo(CB_CB, StringTable.Lookup(-1841027239), accountId, selectedId, isCredit, 0, 0, True, BillBookVariable.bGlobalInProgress)
            End Select
        Catch ex As Exception
            BddMod.oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, StringTable.Lookup(-1841029243), MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    Private Sub OnSelectThirdParty(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            If Not BillBookVariable.bGlobalInProgress Then
                ' Choosing a third party moves focus on to `CB_Kind`, except while the flag is up.
                CB_Kind.Select()
            End If
        Catch ex As Exception
            BddMod.oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, StringTable.Lookup(-1841029243), MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    Private Sub OnComboKeyDownTab(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        BddMod.CB_KeyEnterToTab(e)
    End Sub

    Private Sub OnDateRangeChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            If Not BillBookVariable.bGlobalInProgress Then
                ' The flag keeps the `NUD_Number` update below from running
                ' `OnOccurrenceCountChanged`, which would recompute the end date back from the
                ' count.
                BillBookVariable.bGlobalInProgress = True
                L_DateEnd.Enabled = True
                DTP_DateEnd.Enabled = True
                ' The count is derived from the start date, the end date, the day before the start
                ' and the frequency in CB_Kind. An unchecked end date only disables the count
                ' box.
                If DTP_DateEnd.Checked Then
                    ' The day before the start date is passed as the reference date. An end date
                    ' equal to the start date is therefore counted from just before the first
                    ' occurrence.
                    NUD_Number.Value = BddMod.Get_TCPNbFromDateRefToDateEnd(DTP_DateBegin.Value.Date, DTP_DateEnd.Value.Date, DTP_DateBegin.Value.Date.AddDays(-1), CType(CB_Kind.SelectedValue, TCPType))
                    NUD_Number.Enabled = True
                Else
                    NUD_Number.Enabled = False
                End If
                ' The maturity button is disabled for an edited transfer or card-debit link. It is
                ' also disabled for a new or duplicated card transaction whose associated box is
                ' checked, and enabled in every other case.
                If (eFormType = FormType.Modification AndAlso (_periodicTransaction.IdKind = TCLinkType.Transfer OrElse _periodicTransaction.IdKind = TCLinkType.CardDebit)) OrElse (eFormType <> FormType.Modification AndAlso _accountHolder.Kind = AType.CreditCard AndAlso CB_AccountAssociated.Checked) Then
                    Btn_MaturityAmount.Enabled = False
                Else
                    Btn_MaturityAmount.Enabled = True
                End If
                BillBookVariable.bGlobalInProgress = False
            End If
        Catch ex As Exception
            BillBookVariable.bGlobalInProgress = False
            BddMod.oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, StringTable.Lookup(-1841029243), MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    Private Sub OnNumberKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        BddMod.CB_KeyEnterToTab(e)
    End Sub

    Private Sub OnTextKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        BddMod.TB_KeyEnterToTab(e)
    End Sub

    Private Sub OnDateBeginChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' The count is recomputed before the begin date is stored. The date is stored even while
        ' the flag is up, unlike the end date.
        UpdateOccurrenceCount()
        _periodicTransaction.dDateBegin = DTP_DateBegin.Value.Date
    End Sub

    Private Sub OnNumberKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        BddMod.TB_KeyEnterToTab(e)
    End Sub

    ''' <summary>
    ''' The count is recomputed first. The end date is stored only while the flag is down, so
    ''' changes made during a programmatic update are not written to `_periodicTransaction`.
    ''' </summary>
    Private Sub OnDateEndChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        UpdateOccurrenceCount()
        If Not BillBookVariable.bGlobalInProgress Then
            If DTP_DateEnd.Checked Then
                _periodicTransaction.dDateEnd = DTP_DateEnd.Value.Date
            Else
                ' An unchecked picker means no end date, so the stored value is cleared.
                _periodicTransaction.dDateEnd = Nothing
            End If
        End If
    End Sub

    ''' <summary>
    ''' Differs from `OnDateRangeChanged` in that an unchecked end date also resets the count to 0.
    ''' The flag is up during that reset, so `OnOccurrenceCountChanged` does not run.
    ''' </summary>
    Private Sub UpdateOccurrenceCount()
        Try
            If Not BillBookVariable.bGlobalInProgress Then
                BillBookVariable.bGlobalInProgress = True
                If DTP_DateEnd.Checked Then
                    NUD_Number.Value = BddMod.Get_TCPNbFromDateRefToDateEnd(DTP_DateBegin.Value.Date, DTP_DateEnd.Value.Date, DTP_DateBegin.Value.Date.AddDays(-1), CType(CB_Kind.SelectedValue, TCPType))
                    NUD_Number.Enabled = True
                Else
                    NUD_Number.Value = 0
                    NUD_Number.Enabled = False
                End If
                BillBookVariable.bGlobalInProgress = False
            End If
        Catch ex As Exception
            BillBookVariable.bGlobalInProgress = False
            BddMod.oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, StringTable.Lookup(-1841029243), MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Inverse of `UpdateOccurrenceCount`: the end date is derived from the count and the frequency
    ''' in `CB_Kind`. Raising the flag stops the date change from recomputing the count.
    ''' </summary>
    Private Sub OnOccurrenceCountChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            If Not BillBookVariable.bGlobalInProgress Then
                BillBookVariable.bGlobalInProgress = True
                If NUD_Number.Value > 0 Then
                    ' A positive count implies an end date, so the picker is checked before its
                    ' value is set.
                    DTP_DateEnd.Checked = True
                    Dim endDate As DateTime = DTP_DateBegin.Value.Date
                    Dim i As Integer
                    ' The loop runs count minus one times, because the begin date is the first
                    ' occurrence. For a count of 3 it steps twice from the begin date; for a count
                    ' of 1 it does not run and the end date equals the begin date.
                    For i = 1 To CInt(NUD_Number.Value) - 1
                        ' `endDate` is passed with the frequency and the begin date, and whatever
                        ' `endDate` holds after the last pass becomes the picker's value.
                        BddMod.UpdateTransactionPeriodicCalculDate(CType(CB_Kind.SelectedValue, TCPType), DTP_DateBegin.Value.Date, endDate, endDate)
                    Next
                    DTP_DateEnd.Value = endDate
                Else
                    ' A count of 0 means no end date: the picker is unchecked and the count box
                    ' disabled.
                    NUD_Number.Enabled = False
                    DTP_DateEnd.Checked = False
                End If
                BillBookVariable.bGlobalInProgress = False
            End If
        Catch ex As Exception
            BillBookVariable.bGlobalInProgress = False
            BddMod.oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, StringTable.Lookup(-1841029243), MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    Private Sub OnOccurrenceKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        BddMod.NUD_KeyEnterToTab(e)
    End Sub

    Private Sub OnCountEnter(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' `FormType.Add` is passed whatever the form's mode, while `OnAccountEnter` passes
        ' `eFormType`.
        BddMod.NUD_Select(NUD_Number, FormType.Add)
    End Sub

    Private Sub OnAmountFormat(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Decimal places come from the loaded account, so `_accountHolder` must be set before the
        ' amount is formatted.
        BddMod.NUD_Format_Transaction(NUD_Amount, _accountHolder.iNbDecimalMax, _accountHolder.iNbDecimalDisplay, BillBookVariable.bGlobalInProgress)
    End Sub

    Private Sub OnAmountKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        ' The key press goes to `BddMod.NUD_KeyDecimalSeparator` together with its sender.
        BddMod.NUD_KeyDecimalSeparator(sender, e)
    End Sub

    Private Sub OnAmountKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        BddMod.NUD_KeyEnterToTab(e)
    End Sub

    Private Sub OnAccountEnter(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Entering this control selects inside `NUD_Amount`, with the form's current mode passed
        ' to `BddMod.NUD_Select`.
        BddMod.NUD_Select(NUD_Amount, eFormType)
    End Sub

End Class
