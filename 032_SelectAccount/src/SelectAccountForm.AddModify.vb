' Opens the account dialog in two modes: Add prepares empty controls for a new account, and Modify
' fills them from an existing AccountHolder. Both first read two values from the same plugin and
' continue only when the first, converted to an integer, is positive. They then call
' InitializeEvents, InitializeForm, ApplyScalingAndFonts and a series of combo loaders, record the
' starting values in form fields, and show the form modally. Both catch every exception and report
' it, with its stack trace, through oMsg instead of showing the form.
Imports GesFineBdd.BddMod
Imports GesFineClass

Partial Public Class SelectAccountForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Sets up the form for a new account; oF_AMSelected is kept in _accountListForm, and the call
    ''' returns only after the modal dialog closes or after a message has been shown.
    ''' </summary>
    Public Sub Add(ByVal oF_AMSelected As SelectAccountForm2)
        Dim strCurrency As String

        Try

            _accountListForm = oF_AMSelected

            ' The plugin path is the application directory combined with two looked-up strings;
            ' the result goes through CInt, so a value that cannot be converted throws and ends in
            ' the Catch below.
            _accountType = CInt(GesFineBdd.BddMod.Run_FunctionStaticFromPlugin(System.IO.Path.Combine(System.IO.Path.Combine(My.Application.Info.DirectoryPath, StringLookup.GetString(1398026050)), StringLookup.GetString(1398026104)), StringLookup.GetString(1398026001), StringLookup.GetString(1398025989), Nothing))

            ' Reads a second member from the same plugin; calling ToString on the result throws if
            ' the plugin returns Nothing.
            _accountNotes = GesFineBdd.BddMod.Run_FunctionStaticFromPlugin(System.IO.Path.Combine(System.IO.Path.Combine(My.Application.Info.DirectoryPath, StringLookup.GetString(1398026050)), StringLookup.GetString(1398026104)), StringLookup.GetString(1398026001), StringLookup.GetString(1398026047), Nothing).ToString

            ' A value of zero or less skips all setup and shows only the information message in
            ' the Else branch.
            If _accountType > 0 Then

                GesFineBdd.BddMod.Run_SubStaticFromPlugin(System.IO.Path.Combine(My.Application.Info.DirectoryPath, StringLookup.GetString(1398026204)), StringLookup.GetString(1398026190), StringLookup.GetString(1398026238), GesFineBdd.BddMod.oRM.GetString(StringLookup.GetString(1398026133)), True)

                ' Init form
                InitializeEvents()

                ' An empty name is passed because a new account has none yet.
                InitializeForm(Me, String.Empty)
                ApplyScalingAndFonts(Me)

                ' The associated-account label and combo stay hidden in Add mode, although the
                ' combo is still filled further down.
                Me.L_AccountCurrentAssociated.Visible = False
                Me.CB_AccountCurrentAssociated.Visible = False

                ' Init value increment
                Me.NUD_NbDecimalMax.Value = New Decimal(2L)
                ' Both decimal spinners start at 2 for a new account; Modify takes them from the
                ' stored account instead.
                Me.NUD_NbDecimalDisplay.Value = New Decimal(2L)

                Me.Btn_ConvertAmount.Enabled = False

                ' Init currency combo
                strCurrency = GesFineBdd.BddMod.Run_FunctionStaticFromPlugin(System.IO.Path.Combine(My.Application.Info.DirectoryPath, StringLookup.GetString(1398026204)), StringLookup.GetString(1398026001), StringLookup.GetString(1398026121), Nothing).ToString

                ' The currency string returned by the plugin is the value passed to the currency
                ' combo loader.
                Call Get_CurrencyCombo(Me.CB_Currency, False, strCurrency, AccountVariable.bGlobalInProgress)

                ' Init Classification Combo
                Call Get_AccountClassificationCombo(Me.CB_Classification, StringLookup.GetString(1398026147), True, -1, AccountVariable.bGlobalInProgress)

                ' Init type
                Me.RB_ByPeriod.Checked = True

                ' Init account kind combo
                Call Get_AccountKindCombo(Me.CB_Kind, StringLookup.GetString(1398025793), AType.None, AccountVariable.bGlobalInProgress)

                ' Called after the kind combo is filled and before the remaining combos are
                ' loaded.
                Call RefreshControlStates()

                ' Init Account link to with combo
                Call Get_AccountCombo(Me.CB_AccountCurrentAssociated, StringLookup.GetString(1398025845), True, 0, False, False, False, AccountVariable.bGlobalInProgress, False)

                ' Init Value Period Paid combo
                Call Get_AccountValuePeriodPaidCombo(Me.CB_ValuePeriod, StringLookup.GetString(1398025829), APaidValuePeriod.None, AccountVariable.bGlobalInProgress)

                ' Init Payment Date Paid combo
                Call Get_AccountPaymentDatePaidCombo(Me.CB_PaymentDate, StringLookup.GetString(1398025758), APaidPaymentDate.None, AccountVariable.bGlobalInProgress)

                ' Only the start-date picker of the by-period section is hidden in Add mode;
                ' Modify also hides the start balance controls and their labels.
                Me.DTP_DateBeginByPeriod.Visible = False

                Me.NUD_NbMonthToDisplayDate.Value = New Decimal(2L)

                Me.CB_AddLine.Checked = True
                Me.CB_CheckBalance.Checked = True
                Me.CB_CheckPointed.Checked = True

                Call Get_KindCompareCombo(Me.CB_CheckDate, StringLookup.GetString(1398025786), ACtrlDateType.Less, AccountVariable.bGlobalInProgress)

                ' Id 0 is passed because a new account has no stored rows or cheque books yet.
                Call LoadAccountRows(0)
                Call LoadCheckBooks(0)

                ' Init some variable
                _originalName = Me.TB_Account.Text
                ' These snapshots are taken only after every control has been filled, so they hold
                ' the values the form starts with; _isAccountFormOpen receives the archive
                ' checkbox state.
                _isAccountFormOpen = Me.CB_Archived.Checked
                _initialAlert1 = Me.NUD_Alert1.Value
                _initialAlert2 = Me.NUD_Alert2.Value
                _initialAlert3 = Me.NUD_Alert3.Value

                ' Notifications default to on, and a new account cannot be archived because its
                ' checkbox is disabled.
                Me.CB_Notification.Checked = True
                Me.Btn_SimulByPeriod.Enabled = False
                Me.CB_Archived.Enabled = False

                ' Clears a table of the shared dataset only when it exists, so a missing table
                ' does not throw.
                If GesFineBdd.BddMod.oDataSetMain.Tables(StringLookup.GetString(1398025942)) IsNot Nothing Then
                    GesFineBdd.BddMod.oDataSetMain.Tables(StringLookup.GetString(1398025942)).Clear()
                End If

                ' The form size is forced from _formWidth and _currencyIndex after scaling has
                ' been applied; Modify does the same.
                Me.Size = New System.Drawing.Size(_formWidth, _currencyIndex)

                ' Change focus
                Me.TB_Account.Select()

                ' Set treeview
                Me.TV_Account.SelectedNode = Me.TV_Account.Nodes(Me.TP_Kind.Name)

                ' Affiche le menu et interdit le reste
                Me.TopMost = True

                ' Affiche le menu et attend une action
                Me.ShowDialog()
            Else

                ' Reached when the plugin value is zero or less; the form is not shown.
                GesFineBdd.BddMod.oMsg.ShowDialog(GesFineBdd.BddMod.oRM.GetString(StringLookup.GetString(1398025927)), GesFineBdd.BddMod.oRM.GetString(StringLookup.GetString(1398025978)), MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If

        Catch ex As Exception
            ' Any failure during setup ends here, so the dialog is never shown after an exception.
            GesFineBdd.BddMod.oMsg.ShowDialog(ex.Message & System.Environment.NewLine & ex.StackTrace, StringLookup.GetString(1398029793), MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try

    End Sub

    ''' <summary>
    ''' Sets up the form for an existing account; nothing happens, and no message is shown, when
    ''' iIdAccount is zero or less or when the plugin value is zero or less.
    ''' </summary>
    Public Sub Modify(ByVal oF_AMSelected As SelectAccountForm2, _
                        ByVal strAccountSelected As GesFineBdd.BddMod.AccountHolder, _
                        ByVal bSelectTabKind As Boolean)

        ' One instance decrypts the bank, IBAN, BIC and notes fields.
        Dim EncryptData As GesFineClass.EncryptData
        Dim strAccountChanged As GesFineBdd.BddMod.AccountHolder


        ' The Catch also resets bGlobalInProgress, so an exception raised while the flag is True
        ' does not leave it set.
        Try
            ' si le compte existe et qu'il est non vide
            If strAccountSelected.iIdAccount > 0 Then

                ' M.A.J des variables
                _accountListForm = oF_AMSelected

                ' Same plugin reads as in Add, repeated here because _accountType and
                ' _accountNotes are refreshed on every opening.
                _accountType = CInt(GesFineBdd.BddMod.Run_FunctionStaticFromPlugin(System.IO.Path.Combine(System.IO.Path.Combine(My.Application.Info.DirectoryPath, StringLookup.GetString(1398026050)), StringLookup.GetString(1398026104)), StringLookup.GetString(1398026001), StringLookup.GetString(1398025989), Nothing))

                _accountNotes = GesFineBdd.BddMod.Run_FunctionStaticFromPlugin(System.IO.Path.Combine(System.IO.Path.Combine(My.Application.Info.DirectoryPath, StringLookup.GetString(1398026050)), StringLookup.GetString(1398026104)), StringLookup.GetString(1398026001), StringLookup.GetString(1398026047), Nothing).ToString

                If _accountType > 0 Then
                    GesFineBdd.BddMod.Run_SubStaticFromPlugin(System.IO.Path.Combine(My.Application.Info.DirectoryPath, StringLookup.GetString(1398026204)), StringLookup.GetString(1398026190), StringLookup.GetString(1398026238), GesFineBdd.BddMod.oRM.GetString(StringLookup.GetString(1398026133)), True)

                    ' Set account changed
                    strAccountChanged = strAccountSelected

                    ' _alertCount takes the account's month count for displayed dates, the same
                    ' field later shown in NUD_NbMonthToDisplayDate.
                    _alertCount = strAccountSelected.iNbMonthToDisplayTCP

                    ' Init form
                    InitializeEvents()

                    ' Init param
                    Call InitializeForm(Me, strAccountChanged.stNameDecrypted)
                    ' Scaling runs after InitializeForm has received the decrypted account name.
                    Call ApplyScalingAndFonts(Me)

                    ' Init value increment
                    Me.NUD_NbDecimalMax.Value = New Decimal(strAccountChanged.iNbDecimalMax)
                    ' Setting a NumericUpDown value outside its Minimum and Maximum throws
                    ' ArgumentOutOfRangeException, which ends in the Catch, so stored values must
                    ' fit the spinner ranges.
                    Me.NUD_NbDecimalDisplay.Value = New Decimal(strAccountChanged.iNbDecimalDisplay)

                    ' Init cheque mask
                    Me.TB_RefMask.Text = strAccountChanged.stChequeMask

                    ' Init currency combo
                    Get_CurrencyCombo(Me.CB_Currency, False, strAccountChanged.stCurrency, AccountVariable.bGlobalInProgress)

                    ' The stored classification id is passed as the selected item, where Add
                    ' passes -1.
                    Call Get_AccountClassificationCombo(Me.CB_Classification, StringLookup.GetString(1398026147), True, strAccountChanged.iIdClassification, AccountVariable.bGlobalInProgress)

                    ' Debit selects the to-term radio button and Credit selects by-period; for any
                    ' other KindPaid neither radio button is set here.
                    If strAccountChanged.KindPaid = APaidType.Debit Then
                        Me.RB_ToTerm.Checked = True
                    End If

                    If strAccountChanged.KindPaid = APaidType.Credit Then
                        Me.RB_ByPeriod.Checked = True
                    End If

                    ' The kind combo is filled before RefreshControlStates, so that call sees the
                    ' account's kind.
                    Get_AccountKindCombo(Me.CB_Kind, StringLookup.GetString(1398025793), strAccountChanged.Kind, AccountVariable.bGlobalInProgress)

                    Call RefreshControlStates()

                    Call GesFineBdd.BddMod.Get_AccountCombo(Me.CB_AccountCurrentAssociated, StringLookup.GetString(1398025845), True, strAccountChanged.iIdCurrentAssociated, strAccountChanged.bArchived, False, False, AccountVariable.bGlobalInProgress, False)

                    Call Get_AccountValuePeriodPaidCombo(Me.CB_ValuePeriod, StringLookup.GetString(1398025829), strAccountChanged.ValuePeriodByPeriod, AccountVariable.bGlobalInProgress)
                    Call Get_AccountPaymentDatePaidCombo(Me.CB_PaymentDate, StringLookup.GetString(1398025758), strAccountChanged.PaymentDateByPeriod, AccountVariable.bGlobalInProgress)

                    ' Rows are loaded by two different loaders for the same id: LoadAccountRows2
                    ' here and LoadAccountRows further down.
                    Call LoadAccountRows2(strAccountChanged.iIdAccount)

                    ' Deselects the grid's first visible cell when the grid has one; with an empty
                    ' grid FirstDisplayedCell is Nothing and the step is skipped.
                    If Me.DGV_Rate.FirstDisplayedCell IsNot Nothing Then
                        Me.DGV_Rate.FirstDisplayedCell.Selected = False

                    End If

                    Me.TB_Account.Text = strAccountChanged.stNameDecrypted
                    ' bGlobalInProgress is raised only around this assignment and lowered right
                    ' after it; the same flag is passed to every combo loader.
                    AccountVariable.bGlobalInProgress = True
                    Me.CB_Archived.Checked = strAccountChanged.bArchived
                    AccountVariable.bGlobalInProgress = False

                    Me.NUD_InitialBalancePaidToTerm.Value = strAccountChanged.dcInitialBalance
                    Me.NUD_RateToTerm.Value = strAccountChanged.dcRateToTerm
                    Me.DTP_DateBeginToTerm.Value = strAccountChanged.dDateBeginToTerm
                    Me.NUD_NbMonth.Value = New Decimal(strAccountChanged.iNbMOnthToTerm)

                    ' Both constructor arguments come from Get_StringId with the range 0 to
                    ' Integer.MaxValue.
                    EncryptData = New GesFineClass.EncryptData(GesFineBdd.BddMod.Get_StringId(0, Integer.MaxValue), GesFineBdd.BddMod.Get_StringId(0, Integer.MaxValue))

                    ' An empty stored value gives an empty field, and a value that fails to
                    ' decrypt also gives an empty field instead of stopping the setup.
                    If strAccountChanged.stBankCrypted <> String.Empty Then
                        Try
                            Me.TB_Bank.Text = EncryptData.DecryptData(strAccountChanged.stBankCrypted)
                        Catch ex As Exception
                            Me.TB_Bank.Text = String.Empty
                        End Try
                    Else
                        Me.TB_Bank.Text = String.Empty
                    End If

                    If strAccountChanged.stIBANCrypted <> String.Empty Then
                        Try
                            Me.MTB_IBAN.Text = EncryptData.DecryptData(strAccountChanged.stIBANCrypted)
                        Catch ex As Exception
                            Me.MTB_IBAN.Text = String.Empty
                        End Try
                    Else
                        Me.MTB_IBAN.Text = String.Empty
                    End If

                    If strAccountChanged.stBICCrypted <> String.Empty Then
                        Try
                            Me.TB_BIC.Text = EncryptData.DecryptData(strAccountChanged.stBICCrypted)
                        Catch ex As Exception
                            Me.TB_BIC.Text = String.Empty
                        End Try
                    Else
                        Me.TB_BIC.Text = String.Empty
                    End If

                    ' The three alert spinners are set while the flag is raised, as with the
                    ' archive checkbox above.
                    AccountVariable.bGlobalInProgress = True
                    Me.NUD_Alert1.Value = strAccountChanged.iAlert1
                    Me.NUD_Alert2.Value = strAccountChanged.iAlert2
                    Me.NUD_Alert3.Value = strAccountChanged.iAlert3
                    AccountVariable.bGlobalInProgress = False

                    Me.CB_Notification.Checked = strAccountChanged.bEnableNotification

                    If strAccountChanged.stNotesCrypted <> String.Empty Then
                        Try
                            Me.TB_Notes.Text = EncryptData.DecryptData(strAccountChanged.stNotesCrypted)
                        Catch ex As Exception
                            Me.TB_Notes.Text = String.Empty
                        End Try
                    Else
                        Me.TB_Notes.Text = String.Empty
                    End If

                    Me.NUD_NbMonthToDisplayDate.Value = New Decimal(strAccountChanged.iNbMonthToDisplayTCP)

                    Me.CB_AddLine.Checked = strAccountChanged.bValidatedAddLine
                    Me.CB_CheckBalance.Checked = strAccountChanged.bValidatedCheckBalance
                    Me.CB_CheckPointed.Checked = strAccountChanged.bValidatedCheckPointed
                    ' Runs after the three validation checkboxes have their stored values.
                    Call UpdateDependentControls()

                    Call Get_KindCompareCombo(Me.CB_CheckDate, StringLookup.GetString(1398025786), strAccountChanged.oValidatedCheckDate, AccountVariable.bGlobalInProgress)
                    Me.TB_DocCurrentDirectory.Text = strAccountChanged.stDocDirectoryDecrypted

                    ' Init data in treeview or datagridview or datawindow
                    Call LoadAccountRows(strAccountChanged.iIdAccount)
                    Call LoadCheckBooks(strAccountChanged.iIdAccount)
                    ' Loads the cheque books and the holder tree for the same account id as the
                    ' rows.
                    Call LoadHolderTree(strAccountChanged.iIdAccount)

                    ' Init object visibility
                    Me.NUD_InitialBalanceCurrent.Visible = False
                    ' In Modify mode the start balance and start date controls of both the current
                    ' and by-period sections are hidden, together with their labels.
                    Me.Label2.Visible = False
                    Me.DTP_DateBeginCurrent.Visible = False
                    Me.Label1.Visible = False
                    Me.NUD_InitialBalancePaidByPeriod.Visible = False
                    Me.Label9.Visible = False
                    Me.DTP_DateBeginByPeriod.Visible = False
                    Me.Label8.Visible = False

                    ' The radio button not checked is disabled, so the payment type cannot be
                    ' switched; when neither is checked RB_ToTerm is the one disabled.
                    If Me.RB_ToTerm.Checked Then
                        Me.RB_ByPeriod.Enabled = False
                    Else
                        Me.RB_ToTerm.Enabled = False
                    End If

                    ' With Maximum and Minimum both set to the current value, the to-term initial
                    ' balance can no longer change. Example: a loaded 1500 gives Minimum = Maximum
                    ' = 1500. The grey background marks it as read-only.
                    Me.NUD_InitialBalancePaidToTerm.Maximum = Me.NUD_InitialBalancePaidToTerm.Value
                    Me.NUD_InitialBalancePaidToTerm.Minimum = Me.NUD_InitialBalancePaidToTerm.Value
                    Me.NUD_InitialBalancePaidToTerm.BackColor = System.Drawing.SystemColors.Control
                    ' The to-term start date is locked the same way, with both bounds set to the
                    ' loaded date without its time part.
                    Me.DTP_DateBeginToTerm.MaxDate = Me.DTP_DateBeginToTerm.Value.Date
                    Me.DTP_DateBeginToTerm.MinDate = Me.DTP_DateBeginToTerm.Value.Date

                    ' For these two account kinds the payment-date and value-period combos are
                    ' switched to the Simple style and greyed.
                    If strAccountChanged.Kind = AType.Boursorama OrElse strAccountChanged.Kind = AType.LCl Then
                        Me.CB_PaymentDate.DropDownStyle = ComboBoxStyle.Simple
                        Me.CB_ValuePeriod.DropDownStyle = ComboBoxStyle.Simple

                        ' on grise les choix
                        Me.CB_PaymentDate.BackColor = System.Drawing.SystemColors.Control
                        Me.CB_ValuePeriod.BackColor = System.Drawing.SystemColors.Control
                    End If

                    ' Init value int the form
                    _accountId = strAccountChanged.iIdAccount
                    _originalName = Me.TB_Account.Text
                    _isAccountFormOpen = Me.CB_Archived.Checked
                    _initialAlert1 = Me.NUD_Alert1.Value
                    _initialAlert2 = Me.NUD_Alert2.Value
                    _initialAlert3 = Me.NUD_Alert3.Value
                    ' In Modify the initial and original alert values start out equal.
                    _originalAlert1 = _initialAlert1
                    _originalAlert2 = _initialAlert2
                    _originalAlert3 = _initialAlert3
                    ' The decrypted document directory is kept in _blankValue, and the stored paid
                    ' period and payment date in their own fields.
                    _blankValue = strAccountChanged.stDocDirectoryDecrypted
                    _paidValuePeriod = strAccountChanged.ValuePeriodByPeriod
                    _paidPaymentDate = strAccountChanged.PaymentDateByPeriod

                    ' Force initial size
                    Me.Size = New System.Drawing.Size(_formWidth, _currencyIndex)

                    ' Change focus
                    Me.Cancel.Select()

                    ' True opens the tree on the TP_Doc node and False on the TP_Kind node, which
                    ' is the node Add always selects.
                    If bSelectTabKind Then
                        Me.TV_Account.SelectedNode = Me.TV_Account.Nodes(Me.TP_Doc.Name)
                    Else
                        Me.TV_Account.SelectedNode = Me.TV_Account.Nodes(Me.TP_Kind.Name)
                    End If

                    ' Affiche le menu et interdit le reste
                    Me.TopMost = True

                    ' Affiche le menu et attend une action
                    Me.ShowDialog()
                End If
            End If

        Catch ex As Exception
            ' Clears the flag in case the exception was thrown between setting and resetting it,
            ' then reports the error.
            AccountVariable.bGlobalInProgress = False
            GesFineBdd.BddMod.oMsg.ShowDialog(ex.Message & System.Environment.NewLine & ex.StackTrace, StringLookup.GetString(1398029793), MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try

    End Sub

End Class
